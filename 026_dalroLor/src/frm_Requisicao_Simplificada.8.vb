' Turns the requisition shown on this form into an Orçamento-Dav (quote), and sets which
' item-editing controls are enabled. Gera_Orcamento_Dav validates the form and settings and
' rejects a requisition that already has a quote. Inside one transaction it copies the header,
' then each item and each service, from the SEL_REQUISICAO views into the quote tables, and sets
' the requisition's status to 3. After commit it reloads the requisition and opens the quote
' screen on the new code. Controla_Botoes_Itens reads the TbPermissoes flags and a command code to
' set buttons and fields. Both methods key everything on lbl_Cod.Text and report progress through
' frm_Principal.st_Status.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order matters: validation, duplicate check and user confirmation all come before the
    ''' transaction starts. Nothing is written until the user says Yes, and from then on the whole
    ''' copy commits or is cancelled as one unit.
    ''' </summary>
    Private Sub Gera_Orcamento_Dav()
        Try

            ' lbl_Cod.Text is the requisition key and is concatenated into every SQL statement
            ' below. If no numeric code is loaded, for example when the label is blank, the method
            ' returns silently.
            If Not IsNumeric(Me.lbl_Cod.Text) Then Return

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Produtos na Requisição Atual."
            ' DoEvents lets the status bar repaint before the blocking database call that follows.
            Application.DoEvents()

            ' Only item rows are counted here. A requisition that has services but no products is
            ' still refused.
            If Funcoes.Busca_Count("TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & Me.lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Produto Lançado na Requisição Atual!" & vbNewLine & "Impossível Gerar o Orçamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The freight and delivery-time defaults are written straight into the header INSERT,
            ' so a non-numeric value would make the SQL invalid.
            If Not IsNumeric(Me.Cod_Frete_Padrao) Then
                MsgBox("Código do Frete Padrão não Configurado!" & vbNewLine & "Verifique as Configurações." & vbNewLine & "[Menu / Estoque / Requisições / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsNumeric(Me.Cod_PrEntrega_Padrao) Then
                MsgBox("Código do Prazo de Entrega Padrão não Configurado!" & vbNewLine & "Verifique as Configurações." & vbNewLine & "[Menu / Estoque / Requisições / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' These three checks only flag the controls and do not exit. That way every missing
            ' field is marked at once, and the single Verifica_ErrorProvider test below stops the
            ' run.
            If Not IsNumeric(Me.txt_Carteira.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(Me.txt_FrPagto.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(Me.txt_Vendedor.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' A true result aborts before any database work and moves focus to a flagged field.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim TbTemp As New ADODB.Recordset
            Dim Sql As String
            Dim Cod_Lancamento_Gerado As Long

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            With TbTemp
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO return the real RecordCount. A server-side
                ' forward-only cursor would report -1 and defeat the test below.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Only one quote is allowed per requisition, because the quote header stores
            ' CD_REQUISICAO. If one is found, its code is shown and the method stops.
            Sql = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTemp, Sql)
            Sql = String.Empty
            If TbTemp.RecordCount > 0 Then
                MsgBox("Atenção Orçamento-Dav já gerado com essa Requisição!" & vbNewLine & "Código do Lançamento do Orçamento: " & TbTemp.Fields("CD_ORCAMENTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                TbTemp.Close()
                TbTemp = Nothing
                Exit Sub
            End If
            TbTemp.Close()
            TbTemp = Nothing

            ' DefaultButton2 makes No the default, so pressing Enter cancels instead of
            ' generating.
            If MsgBox("Confirma Geração para Orçamento-Dav da Requisição Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Return

            ' From here until Transacao_Finalizar, a failure goes to the Catch block, which
            ' cancels the transaction.
            If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub

            '****************************************************************** CABEÇALHO
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Dav."
            Application.DoEvents()

            ' The header is built by a single INSERT ... SELECT from SEL_REQUISICAO, matched by
            ' position. Status is fixed at 1, and payment and wallet come from the text boxes.
            ' Freight and delivery come from the configured defaults, and both user columns come
            ' from Codigo_Usuario. DS_IMPOSTOS, DS_VALIDADE and DS_ATENCAO get the literals
            ' 'Inclusos', '30 Dias' and '-'. CD_VENDEDOR is copied from the view, not from
            ' txt_Vendedor. DS_ENTIDADE feeds DS_ENTIDADE_DIGITADA and VL_DESCONTO_ITEM feeds
            ' VL_DESCONTO_ITENS.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS(" &
                                    "CD_EMPRESA, " &
                                    "CD_FILIAL, " &
                                    "CD_STATUS, " &
                                    "CD_ENTIDADE, " &
                                    "CD_FORMA_PAGAMENTO, " &
                                    "CD_CARTEIRA, " &
                                    "CD_FRETE, " &
                                    "CD_PRAZO_ENTREGA, " &
                                    "CD_VENDEDOR, " &
                                    "CD_USUARIO, " &
                                    "CD_USUARIOAT, " &
                                    "DS_IMPOSTOS, " &
                                    "DS_OBS, " &
                                    "DS_VALIDADE, " &
                                    "DT_CADASTRO, " &
                                    "DT_ATUALIZACAO, " &
                                    "DT_EMISSAO, " &
                                    "DT_ENTREGA, " &
                                    "DS_ATENCAO, " &
                                    "VL_TOTAL, " &
                                    "NR_ITENS, " &
                                    "DS_ENTIDADE_DIGITADA, " &
                                    "VL_SERVICOS, " &
                                    "VL_MATERIAIS, " &
                                    "VL_DESCONTO_ITENS, " &
                                    "CD_REQUISICAO) " &
                                    "SELECT " &
                                    "CD_EMPRESA, " &
                                    "CD_FILIAL, " &
                                    "1, " &
                                    "CD_ENTIDADE, " &
                                    Me.txt_FrPagto.Text & ", " &
                                    Me.txt_Carteira.Text & ", " &
                                    Cod_Frete_Padrao & ", " &
                                    Cod_PrEntrega_Padrao & ", " &
                                    "CD_VENDEDOR, " &
                                    Codigo_Usuario & ", " &
                                    Codigo_Usuario & ", " &
                                    "'Inclusos', " &
                                    "DS_OBS, " &
                                    "'30 Dias', " &
                                    "GETDATE(), " &
                                    "GETDATE(), " &
                                    "DT_EMISSAO, " &
                                    "DT_ENTREGA, " &
                                    "'-', " &
                                    "VL_TOTAL, " &
                                    "NR_ITENS, " &
                                    "DS_ENTIDADE, " &
                                    "VL_SERVICOS, " &
                                    "VL_MATERIAIS, " &
                                    "VL_DESCONTO_ITEM, " &
                                    "CD_REQUISICAO " &
                                    "FROM dbo.SEL_REQUISICAO WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text)

            ' This reads the identity just created by the header insert. It must run before any
            ' other insert, because every item and service row below is linked to the quote
            ' through this value.
            Cod_Lancamento_Gerado = Funcoes.Busca_Identity("DBO.TBL_ORCAMENTOS")

            ' The header hash is written inside the transaction. The item and service hashes are
            ' written only after commit, further down.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cod_Lancamento_Gerado), "TBL_ORCAMENTOS", "")


            '****************************************************************** ITENS
            Dim TbItens As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Produtos."
            Application.DoEvents()
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM DBO.SEL_REQUISICAO_ITENS WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text
            ' Only CD_MATERIAL and CD_ITEM are read from this recordset. The column data itself is
            ' copied server-side by the INSERT ... SELECT inside the loop.
            TbItens.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Sql = String.Empty

            While TbItens.EOF = False

                ' Runs for each item's material just before the insert that reads Cod_CME, Ds_CME
                ' and the form's ICMS rate fields. Moving it after the insert would change which
                ' values each row receives.
                Call Get_Impostos(False, TbItens.Fields("CD_MATERIAL").Value)

                frm_Principal.st_Status.Text = "Aguarde... Gerando Itens."
                Application.DoEvents()

                ' Each pass copies exactly one item row, filtered by requisition and CD_ITEM, so
                ' the quote keeps the requisition's item numbers. A non-numeric Cod_CME becomes
                ' NULL, and a blank Ds_CME becomes NULL. Otherwise Ds_CME is quoted with
                ' apostrophes doubled, so ab'c is written as 'ab''c'. The rates pass through CDbl
                ' and then have commas replaced by dots, so a locale value of 17,5 becomes the SQL
                ' literal 17.5.
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_ITENS(CD_ORCAMENTO, " &
                                    "CD_ITEM, " &
                                    "CD_CME, " &
                                    "DS_CME, " &
                                    "CD_MATERIAL, " &
                                    "CD_USUARIO, " &
                                    "CD_USUARIOAT, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "DT_CADASTRO, " &
                                    "DT_ATUALIZACAO, " &
                                    "NR_QUANTIDADE, " &
                                    "AL_ICMS, " &
                                    "Al_ICMS_SUBST, " &
                                    "AL_MARGEM_SUBST, " &
                                    "PR_REDUCAO, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "CD_LOTE, " &
                                    "VL_DESCONTO, " &
                                    "PR_DESCONTO, " &
                                    "DS_OBS, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO) " &
                                    "SELECT" &
                                    "			     " & Cod_Lancamento_Gerado & ", " &
                                    "CD_ITEM, " &
                                    IIf(IsNumeric(Cod_CME), Cod_CME, "NULL") & ", " &
                                    IIf(Trim(Ds_CME) <> "", "'" & Replace(Ds_CME, "'", "''") & "'", "NULL") & ", " &
                                    "CD_MATERIAL, " &
                                    Codigo_Usuario & ", " &
                                    Codigo_Usuario & ", " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "GETDATE(), " &
                                    "GETDATE(), " &
                                    "NR_QUANTIDADE, " &
                                    Replace(CDbl(Me.Aliquota_ICMS), ",", ".") & ", " &
                                    Replace(CDbl(Me.Aliquota_ICMS_ST), ",", ".") & ", " &
                                    Replace(CDbl(Me.Aliquota_Margem_ST), ",", ".") & ", " &
                                    Replace(CDbl(Me.Pr_Reducao_ICMS), ",", ".") & ", " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "CD_LOTE, " &
                                    "VL_DESCONTO, " &
                                    "PR_DESCONTO, " &
                                    "DS_OBS, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO " &
                                    "FROM dbo.SEL_REQUISICAO_ITENS WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value)

                ' Called once per copied item with the new quote code, the same CD_ITEM and the
                ' "ORCAMENTO_ITEM" tag.
                Call Atualiza_Registro_D4(Cod_Lancamento_Gerado, TbItens.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", False, 0)
                TbItens.MoveNext()
            End While
            TbItens.Close()
            TbItens = Nothing

            '****************************************************************** SERVIÇOS
            Dim TbServ As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Serviços."
            Application.DoEvents()
            With TbServ
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Services follow the same one-row-per-pass pattern as items, but without a tax
            ' lookup, and with the same CD_ITEM numbers kept.
            Sql = "SELECT * FROM DBO.SEL_REQUISICAO_SERVICOS WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text
            TbServ.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Sql = String.Empty

            While TbServ.EOF = False
                frm_Principal.st_Status.Text = "Aguarde... Gerando Serviços."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_SERVICOS(CD_ORCAMENTO, " &
                                    "CD_ITEM, " &
                                    "CD_SERVICO, " &
                                    "DS_SERVICO, " &
                                    "DS_UNIDADE, " &
                                    "CD_USUARIO, " &
                                    "CD_USUARIOAT, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "DT_CADASTRO, " &
                                    "DT_ATUALIZACAO, " &
                                    "DS_OBS) " &
                                    "SELECT" &
                                    "			     " & Cod_Lancamento_Gerado & ", " &
                                    "CD_ITEM, " &
                                    "CD_SERVICO, " &
                                    "DS_SERVICO, " &
                                    "DS_UNIDADE, " &
                                    Codigo_Usuario & ", " &
                                    Codigo_Usuario & ", " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "GETDATE(), " &
                                    "GETDATE(), " &
                                    "DS_OBS " &
                                    "FROM dbo.SEL_REQUISICAO_SERVICOS WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text & " AND CD_ITEM = " & TbServ.Fields("CD_ITEM").Value)

                ' The service counterpart of the per-item call above, using the
                ' "ORCAMENTO_SERVICO" tag.
                Call Atualiza_Registro_D4(Cod_Lancamento_Gerado, TbServ.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO", False, 0)
                TbServ.MoveNext()
            End While
            TbServ.Close()
            TbServ = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido"
            Application.DoEvents()

            ' Status 3 is set inside the same transaction, so the requisition is marked only if
            ' the header, items and services were all inserted.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 3 WHERE CD_REQUISICAO = " & Me.lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' If the commit fails, the method returns without the success message and without
            ' opening the quote.
            If Not Procedures.Transacao_Finalizar(Me) Then Return

            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & Cod_Lancamento_Gerado, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado is first set to the requisition code so that Localizar reloads
            ' this form with the new status. It is then reassigned to the quote code for the
            ' screen opened below.
            Codigo_Pesquisado = Me.lbl_Cod.Text
            Call Localizar()

            Codigo_Pesquisado = Cod_Lancamento_Gerado
            ' These hashes are written after commit, whereas the header hash was written before
            ' it.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cod_Lancamento_Gerado), "TBL_ORCAMENTOS_ITENS", "")
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cod_Lancamento_Gerado), "TBL_ORCAMENTOS_SERVICOS", "")

            ' frm_Nome is set, and any existing quote forms are disposed, before
            ' Get_Tela_Padrao(1) runs. Codigo_Pesquisado holds the new quote code at that point.
            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"

                If Not frm_Orcamentos.IsDisposed Then
                    frm_Orcamentos.Dispose()
                End If

                If Not frm_Orcamentos_Balcao.IsDisposed Then
                    frm_Orcamentos_Balcao.Dispose()
                End If

                Get_Tela_Padrao(1)
            End If

            Cod_Lancamento_Gerado = 0

        Catch Ex As Exception
            ' Cancelling can itself throw, for example when the error happened before the
            ' transaction was started. The empty inner Catch keeps that second error from hiding
            ' the original one sent to Trata_Erros.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch
            End Try

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the control state. Case 1 clears the item fields for a fresh entry, case 3
    ''' unlocks the loaded item, and case 4 locks the fields. Any other value changes nothing beyond
    ''' the status text.
    ''' </summary>
    Private Sub Controla_Botoes_Itens(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the user has none of the include, delete or edit permissions, everything is
            ' locked whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Procedures.Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Without include permission, Comando 1 still clears the fields below, but
                        ' leaves them disabled with Save and Delete turned off.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        Call Procedures.Configura_Campos(Me)
                        ' Each snapshot array shrinks to a single element, which discards the
                        ' before and after values of any item edited earlier.
                        ReDim Vetor_Dados_Atual_Itens(0)
                        ReDim Vetor_Dados_Anterior_Itens(0)

                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        If Me.txt_Produto.Enabled Then Me.txt_Produto.Focus()

                        ' The unit price can be typed only when X_Altera_Valor_Requisicao is true.
                        ' Otherwise it stays read-only.
                        If Me.X_Altera_Valor_Requisicao = False Then
                            Me.txt_VlUnitario.Enabled = False
                        Else
                            Me.txt_VlUnitario.Enabled = True
                        End If

                        ' The promotion state is cleared along with the defaults: quantity 1, and
                        ' unit price, discounts and item total 0.
                        Me.X_Produto_Promocao = False
                        Me.Promocao = Nothing
                        Me.txt_VlUnitario.Text = 0
                        Me.txt_NrQuantidade.Text = 1
                        Me.txt_VlDesconto_Item.Text = 0
                        Me.txt_PrDesconto_Item.Text = 0
                        Me.ed_VlTotal_Item.Text = 0

                        Me.lbl_ID.Text = ""
                        Me.ed_Item.Text = ""
                        Me.txt_Produto.Text = ""
                        Me.lbl_Produto.Text = ""
                        Me.lbl_Unidade.Text = ""

                        ' Runs after the defaults are set, so the values just assigned get
                        ' formatted.
                        Call Formata_Campos()
                        Call frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without edit permission, Comando 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            Call Procedures.Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True
                            If Me.X_Altera_Valor_Requisicao = False Then
                                Me.txt_VlUnitario.Enabled = False
                            Else
                                Me.txt_VlUnitario.Enabled = True
                            End If
                        End If

                    Case 4
                        ' Fields are disabled, and New and Edit depend on the include and edit
                        ' permissions. Save, Delete and Cancel are always off in this state.
                        Call Procedures.Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        Call frm_Principal.ErrorProvider.Clear()

                        ' The promotion lookup is repeated for the current product, using the
                        ' default payment method and the emission date. Its ByRef arguments
                        ' refresh the unit price box, the promotion flag, the message, the maximum
                        ' discount and Promocao.
                        Call Get_Produto_Promocao(Me, False, Me.txt_Produto.Text, Me.Cod_FrPagto_Padrao, Me.txt_DtEmissao.Text, Me.txt_VlUnitario, Me.X_Produto_Promocao, Me.Ds_Mensagem_Promocao, Me.Pr_Maximo_Desconto_Promocao, False, Promocao)
                    Case Else
                End Select

            End If
            ' The status text is reset to "Pronto." for every Comando value, including ones that
            ' match no case.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure, such as TbPermissoes having no current row, is reported through
            ' Trata_Erros and leaves the controls partly updated.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
