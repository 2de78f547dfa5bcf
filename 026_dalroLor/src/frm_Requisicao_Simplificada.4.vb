' Loads branch settings and runs the edit, cancel, delete and save actions for a simplified
' requisition header on this form, using ADODB recordsets on the shared connection CnBanco. Data
' flows from the form's text boxes into the shared recordset TbRequisicao on save. After a save,
' or a cancel of a saved record, the record is reloaded by setting Codigo_Pesquisado and then
' calling Localizar, so that field must be filled before the call. Button states are driven
' through Controla_Botoes with eCtrlBotoes values. Alterar, Excluir and Gravar stop early when
' Get_Situacao_Periodo_Contabil_Fiscal returns True, and every action reports exceptions to
' Trata_Erros with its own method name.
Imports ADODB
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum eBuscaDataHora As Byte
        HoraDataCompleta = 4
    End Enum

    ' Commands of Controla_Botoes: 1 new record, 3 edit, 4 read-only after saving, locating or cancelling.
    Private Enum eCtrlBotoes As Byte
        Novo = 1
        Alterar = 3
        Cancelar = 4
    End Enum


    ''' <summary>
    ''' Reads the decimal-place counts and default warehouse for the current company and branch,
    ''' then applies the decimal counts as number formats on the quantity and unit-price grid
    ''' columns.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Dim TbConfiguracoes_Filial As New ADODB.Recordset
            Dim SQL As String = ""

            With TbConfiguracoes_Filial

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Codigo_Filial and Codigo_Empresa are joined into the SQL without quotes, so both
                ' must hold numeric text.
                SQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, " & _
                        "DS_ALMOXARIFADO_PADRAO" & _
                      " FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA" & _
                      " WHERE CD_FILIAL = " & Codigo_Filial & _
                      " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbConfiguracoes_Filial, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then

                    ' Only numeric values overwrite the fields, so a NULL column leaves the value
                    ' the field already held.
                    If IsNumeric(!NR_CASAS_DECIMAIS_QUANTIDADES.Value) Then
                        Me.Numero_Casas_Decimais_Quantidade = !NR_CASAS_DECIMAIS_QUANTIDADES.Value
                    End If

                    If IsNumeric(!NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value) Then
                        Me.Numero_Casas_Decimais_Vl_Unitario = !NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value
                    End If

                    If IsNumeric(!CD_ALMOXARIFADO_PADRAO.Value) Then
                        Me.Cod_Almoxarifado_Padrao = !CD_ALMOXARIFADO_PADRAO.Value
                    End If

                Else
                    ' The fallback of 2 applies only when no branch row exists;
                    ' Cod_Almoxarifado_Padrao is left unchanged in that case.
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' The format is "n" followed by the count: a count of 3 gives "n3", so 1.5 is
                ' shown with three decimals. A count of 0 or less leaves the column's current
                ' format in place.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    Me.dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()
                TbConfiguracoes_Filial = Nothing

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Puts the form into edit mode only after several checks pass: the status is not 2, the fiscal
    ''' period is open, status 3 is allowed by X_Altera_Requisicao_Parcial, and the day limit
    ''' measured from the registration date is not exceeded.
    ''' </summary>
    Private Sub Alterar()
        Try

            If ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & lbl_Cod.Text & " FINALIZADO." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' A True result means the period blocks changes, so the edit is abandoned without
            ' touching the buttons.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub

            ' A status of 3 blocks editing only when the user flag X_Altera_Requisicao_Parcial is
            ' False.
            If X_Altera_Requisicao_Parcial = False AndAlso ed_Status.Text = 3 Then
                MsgBox("LANÇAMENTO PARCIALMENTE FINALIZADO!" & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES DE ACORDO COM AS CONFIGURAÇÕES DO USUÁRIO.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' When btn_Editar is disabled nothing happens, and no message is shown.
            If btn_Editar.Enabled Then
                ' The day limit here is measured from the registration date in lbl_DtCadastro,
                ' whereas Gravar measures it from the emission date.
                If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub
                Controla_Botoes(eCtrlBotoes.Alterar)
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                frm_Principal.st_Status.Text = "Pronto."
            End If

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record (numeric code) is reloaded from the database, which discards unsaved edits.
    ''' An unsaved form is cleared with Type_Cast, and the buttons are set to the read-only state.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(eCtrlBotoes.Cancelar)
            End If

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' For a saved requisition, asks for confirmation, then deletes its items and services,
    ''' recalculates stock for each affected lot, and finally deletes the header. For an unsaved
    ''' form it only asks for confirmation. Both paths end by resetting the form with Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try

            If Me.btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub

            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão da Requisição : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lotes."
                System.Windows.Forms.Application.DoEvents()

                ' The item rows are read before deletion because they supply the lot and material
                ' pairs needed for the stock recalculation. The client-side cursor keeps those
                ' rows in memory after the table rows are deleted.
                Dim TbItens As New ADODB.Recordset
                Dim SQL As String = ""

                With TbItens

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_MATERIAL, CD_LOTE" & _
                          " FROM DBO.TBL_REQUISICAO_ITENS" & _
                          " WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbItens, SQL)

                    SQL = String.Empty

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos da Requisição."
                    System.Windows.Forms.Application.DoEvents()

                    Deleta_RegTabela("TBL_REQUISICAO_ITENS", "CD_REQUISICAO", lbl_Cod.Text)

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos da Requisição."
                    System.Windows.Forms.Application.DoEvents()

                    Deleta_RegTabela("TBL_REQUISICAO_SERVICOS", "CD_REQUISICAO", lbl_Cod.Text)

                    ' The procedure runs once per item row that has a numeric lot, after the items
                    ' are deleted. A lot that appears in two rows is recalculated twice.
                    If .RecordCount > 0 Then
                        While .EOF = False
                            If IsNumeric(!CD_LOTE.Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque Lotes."
                                System.Windows.Forms.Application.DoEvents()
                                CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & !CD_LOTE.Value & ", " & !CD_MATERIAL.Value)
                            End If
                            .MoveNext()
                        End While
                    End If

                    .Close()
                    TbItens = Nothing

                End With

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Requisição."
                System.Windows.Forms.Application.DoEvents()

                Loading_Inicia(False)

                ' The header is deleted last, after its item and service rows.
                Deleta_Dados("TBL_REQUISICAO", "(CD_REQUISICAO = " & lbl_Cod.Text & ")")
            Else
                ' An unsaved form has nothing in the database, so only a cancel confirmation is
                ' asked for.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Novo(2)
            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()

            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the header fields, writes them into TbRequisicao (inserting when lbl_Cod is not
    ''' numeric, updating otherwise), reloads the record, and can then open the cost breakdown form.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The TAB keystroke moves focus off the current control, and the DoEvents below lets
            ' it be processed before the fields are checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Each failed check only marks the control with an error; the decision to stop is made
            ' by Verifica_ErrorProvider below.
            If IsNumeric(Me.txt_Cliente.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.")

            If IsNumeric(Me.txt_Filial.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")

            If IsDate(txt_DtEmissao.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.")

            If IsDate(txt_DtEntrega.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.")

            If IsDate(txt_DtEmissao.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) = False Then Exit Sub
            End If

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub

            ' The blocked-customer check runs only when both the customer code and
            ' Cod_FrPagto_Padrao are numeric. Passing an empty message clears an earlier mark.
            If IsNumeric(txt_Cliente.Text) And IsNumeric(Cod_FrPagto_Padrao) Then
                If Get_Cliente_Bloqueado(Me, Cod_FrPagto_Padrao, txt_Cliente.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Requisição Bloqueado para esse Cliente nas Vendas a Prazo.")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "")
                End If
            End If

            ' The item-entry fields are cleared of errors so that leftover item errors do not
            ' block saving the header.
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "")
            Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal_Item, "")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With TbRequisicao

                Dim SQL As String = ""

                ' State 0 means the recordset is closed. Querying CD_REQUISICAO = 0 opens an empty
                ' recordset to receive AddNew. An open recordset on a new record is reopened the
                ' same way, while for a saved record the open recordset's current row is edited.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    SQL = "SELECT * FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' CD_USUARIO and CD_ORIGEM_DADOS are set only on insert, so later edits keep the
                ' creating user; CD_USUARIOAT is overwritten on every save.
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    .AddNew()
                    !CD_USUARIO.Value = Codigo_Usuario
                    !CD_ORIGEM_DADOS.Value = 0
                End If

                !CD_USUARIOAT.Value = Codigo_Usuario
                !CD_EMPRESA.Value = Codigo_Empresa
                !CD_ENTIDADE.Value = txt_Cliente.Text
                !CD_FILIAL.Value = txt_Filial.Text
                !DT_EMISSAO.Value = txt_DtEmissao.Text
                !DT_ENTREGA.Value = txt_DtEntrega.Text
                !DS_REQUISITANTE.Value = txt_Requisitante.Text
                !DS_OBS.Value = txt_OBS.Text
                !CD_OPERACAO.Value = Mid(cmb_Operacao.Text, 1, 2)

                ' Each optional code is stored as DBNull when its text is not numeric, for example
                ' when it is blank.
                If IsNumeric(txt_Vendedor.Text) Then
                    !CD_VENDEDOR.Value = txt_Vendedor.Text
                Else
                    !CD_VENDEDOR.Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    !CD_CARTEIRA.Value = txt_Carteira.Text
                Else
                    !CD_CARTEIRA.Value = System.DBNull.Value
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    !CD_FORMA_PAGAMENTO.Value = txt_FrPagto.Text
                Else
                    !CD_FORMA_PAGAMENTO.Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    !CD_OBRA.Value = txt_Obra.Text
                Else
                    !CD_OBRA.Value = System.DBNull.Value
                End If

                If IsNumeric(txt_TabelaContabil.Text) Then
                    !CD_TABELA_CONTABIL.Value = txt_TabelaContabil.Text
                Else
                    !CD_TABELA_CONTABIL.Value = System.DBNull.Value
                End If

                !DT_ATUALIZACAO.Value = Busca_DataHora_Servidor(eBuscaDataHora.HoraDataCompleta)

                ' After Update, the new row's CD_REQUISICAO is read back from the same recordset
                ' for new records.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the record through Localizar so the form shows what was saved;
            ' the new-record branch first copies the generated key into lbl_Cod.
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                lbl_Cod.Text = TbRequisicao.Fields("CD_REQUISICAO").Value
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Localizar()
            Else
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Localizar()
            End If

            ' The value 3 equals eCtrlBotoes.Alterar, so a requisition with no items stays
            ' editable and focus moves to product entry.
            If dgv_Detalhamento.RowCount <= 0 Then
                Controla_Botoes(3)
                If txt_Produto.Enabled Then txt_Produto.Focus()
            End If

            ' Reads the current user's X_ABRIR_CUSTO_AUTOMATICAMENTE setting as a Boolean to
            ' decide whether the cost breakdown form opens automatically.
            Dim abreLancamentoProdutos = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.
                BuscarPorQuery(Of Boolean)(
                    $"Select X_ABRIR_CUSTO_AUTOMATICAMENTE FROM DBO.TBL_CONFIGURACOES_REQUISICAO WHERE CD_USUARIO = {Codigo_Usuario}")

            ' frm_Chamou is set to this form's name before frm_Custos_Desdobramentos is opened,
            ' and only when the grid has item rows.
            If abreLancamentoProdutos AndAlso dgv_Detalhamento.Rows.Count > 0 Then
                frm_Chamou = Me.Name
                Centra_Detalhamento(frm_Custos_Desdobramentos)
            End If

            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

        Catch ex As Exception
            ' State 1 means open. Pending field changes are cancelled only when the recordset sits
            ' on a current row, so a later save does not carry half-written values.
            If TbRequisicao.State = 1 AndAlso Not TbRequisicao.BOF AndAlso Not TbRequisicao.EOF Then TbRequisicao.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
