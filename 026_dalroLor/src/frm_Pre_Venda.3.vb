' Saves and reloads a pre-sale header in TBL_PDV_PRE_VENDA through the ADO recordset TbNFEntrada.
' Gravar first collects field errors in the main form's ErrorProvider and may route the user
' through credit or discount authorization. It aborts if any error remains, then inserts or
' updates the row and hands its code to Localizar through Codigo_Pesquisado. Localizar reopens
' TbNFEntrada on the SEL_PDV_PRE_VENDA view and fills the controls, so after a save the form shows
' the stored data. IsLancamentoMesclado reads the merged flag of the row whose code is in lbl_Cod.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports ADODB
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Bibliotecas.ConversaoNumerica
Imports Mivorio.Empresarial.Bibliotecas.VendasIndexadas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Seguranca
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports SummaryDataGrid

Partial Public Class frm_Pre_Venda
    Inherits Form

#Region "ROTINAS DE SISTEMA"

    ''' <summary>
    ''' Inserts when lbl_Cod holds no number, otherwise updates the row TbNFEntrada is positioned
    ''' on. Comando is not read in this body.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Disabled Salvar button means saving is not allowed in the current state, so a
            ' shortcut or other caller cannot bypass it.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Moves focus off the control being edited so its pending value is committed before
            ' the fields are formatted and read.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status bar repaint before the validation work blocks the UI thread.
            Application.DoEvents()

            ' These checks only mark controls. Nothing aborts until Verifica_ErrorProvider runs,
            ' so all missing fields are reported together.
            If Not IsNumeric(txt_Cliente.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(ed_Status.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If IsDate(txt_DtEmissao.Text) Then
                ' Verifica_Dias_Alterar_Dados decides whether this emission date may still be
                ' edited. A False result ends the save silently here, without an error mark.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' Example: products 100 and discount 120 flags the discount field; with products 0 the
            ' comparison is skipped entirely. A non-numeric text makes CDbl throw, which lands in
            ' the Catch.
            If CDbl(ed_VlProdutos.Text) > 0 Then
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlProdutos.Text) Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                '  Verifica se o Cliente está Bloqueado para vendas a prazo.
                If Not Get_Cliente_Bloqueado(Me, CLng(txt_FrPagto.Text), CLng(txt_Cliente.Text)) Then
                    ' A False result from Get_Cliente_Bloqueado for this client and payment form
                    ' means the pre-sale is blocked. The other branch calls Provider_Erro again
                    ' with an empty message on the same control.
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Pré-Venda Bloqueada para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            'X_Exibir_Pendecia_Financeira: AUTORIZA O VENDEDOR A LIBERAR O CRÉDITO MESMO QUE O CLIENTE ESTEJA COM PENDENCIAS FINANCEIRAS.
            If IsNumeric(txt_Cliente.Text) Then
                If X_Exibir_Pendecia_Financeira Then
                    ' Looks for open receivables of the client, filtered to VL_SALDO > 0. A True
                    ' result means pending items exist and the user must authorize or abandon the
                    ' save.
                    If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "") Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            ' frm_Chamou is set before opening the authorization form, and
                            ' X_Autorizou_Credito is read after it closes. A refusal here ends the
                            ' save without marking any field.
                            frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' A False result from Verifica_Limite_Credito over the invoice total needs the same
            ' authorization flow as pending debts. A pre-sale not yet saved passes 0 as its code.
            If Not Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PDV_PRE_VENDA", OrigemPagamento.Pre_Venda, If(lbl_Cod.Text = "", 0, lbl_Cod.Text), "") Then
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)
                    If Not X_Autorizou_Credito Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            ' Only a stored record is checked by Verifica_Entidade_Lancamento, against the client
            ' code field.
            If IsNumeric(lbl_Cod.Text) Then

                'Verifica Se a Entidade Pode Continuar Sendo Movimentada
                Verifica_Entidade_Lancamento(TbNFEntrada, "CD_CLIENTE", txt_Cliente, Me)

            End If

            If Not ClienteAtivo Then
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A user maximum of 0 skips the check. Example: maximum 10 and Pr_Desconto 15 prompts;
            ' a refusal or failed authorization marks txt_VlDesconto, which blocks the save below.
            If Pr_Maximo_Desconto_Usuario > 0 Then
                If CDbl(txt_VlDesconto.Text) > 0 Then
                    If CDbl(Pr_Desconto) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                        If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine _
                                  & "DESEJA AUTORIZAR DESCONTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            ' The suffix lets the authorization form tell a discount request apart
                            ' from a credit request made with the plain form name.
                            frm_Chamou = Me.Name & "_Desconto_Maximo"
                            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then
                                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                            Else
                                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                            End If
                        Else
                            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            End If

            ' Gate for every error mark set above; nothing is written while any remains.
            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim StrSQL As String = ""

            With TbNFEntrada
                ' A closed recordset is opened on the table filtered to code 0, giving the table's
                ' fields so AddNew can add a row.
                If .State = 0 Then
                    StrSQL = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = 0)"
                    .Open(StrSQL, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)
                    StrSQL = String.Empty
                Else
                    ' A new record needs the table, not whatever source Localizar left open (the
                    ' SEL_PDV_PRE_VENDA view), so the recordset is reopened. An existing record is
                    ' updated through the recordset Localizar left open.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .Close()
                        StrSQL = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = 0)"
                        .Open(StrSQL, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)
                        StrSQL = String.Empty
                    End If
                End If

                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    ' CD_USUARIO is written only on insert, keeping the creator, while
                    ' CD_USUARIOAT below is overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("DS_OBSERVACOES").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Price table is optional; a non-numeric entry stores NULL instead of failing the
                ' conversion.
                If IsNumeric(txt_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                .Update()
            End With

            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then
                ' After Update the new row's CD_PRE_VENDA is read back from the recordset and
                ' shown in both code controls.
                lbl_Cod.Text = TbNFEntrada.Fields("CD_PRE_VENDA").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Localizar exits when Codigo_Pesquisado is 0, so it must be set before the reload.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            '  Atualiza o Foco.
            Localizar()

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Cancels a pending edit only when the recordset is open and on a record, then reports
            ' the error with this method's name.
            If TbNFEntrada.State = 1 AndAlso Not TbNFEntrada.BOF AndAlso Not TbNFEntrada.EOF Then TbNFEntrada.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function IsLancamentoMesclado() As Boolean
        'Valida se o lancamento foi mesclado a outra pre-venda
        Dim consulta As String = String.Format("SELECT X_PRE_VENDA_MESCLADA FROM TBL_PDV_PRE_VENDA WHERE CD_PRE_VENDA = {0}", lbl_Cod.Text)
        Return retornarValorConsulta(Of Boolean)(consulta, False, False)
    End Function

    Private Sub Localizar()
        Try
            ' Requires Codigo_Pesquisado to hold the code to load, as Gravar or another caller
            ' sets it.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            If TbNFEntrada Is Nothing Then Exit Sub

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbNFEntrada
                ' Closing first lets the same recordset object be reopened on the view, which also
                ' supplies the description columns used below.
                If .State = 1 Then .Close()

                Loading_Principal(True)

                Dim StrSQL As String = "SELECT * FROM DBO.SEL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & Codigo_Pesquisado & ")"
                .Open(StrSQL, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)

                ' Cleared right after opening so a later call does not reload the same code
                ' unasked.
                Codigo_Pesquisado = 0

                StrSQL = String.Empty

                ' No match leaves every control with its previous contents.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)

                    Exit Sub
                End If

                ' Each control is assigned only when its column holds a number, date or non-null
                ' value, so a null column keeps the control's old text.
                If IsNumeric(.Fields("CD_PRE_VENDA").Value) Then txt_Codigo.Text = .Fields("CD_PRE_VENDA").Value
                If IsNumeric(.Fields("CD_PRE_VENDA").Value) Then lbl_Cod.Text = .Fields("CD_PRE_VENDA").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If Not IsDBNull(.Fields("DS_OBSERVACOES").Value) Then txt_OBS.Text = .Fields("DS_OBSERVACOES").Value
                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                ' Joins description, CPF/CNPJ, state registration and city/UF into one label.
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  -  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value
                ' The credit limit text is appended even when DS_CLIENTE is null, in which case it
                ' follows the label's previous text.
                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                Loading_Principal(False)

            End With

            ' Captures the active control's text unless the form was reached through the
            ' CHAMOU_CADASTRO path.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' Totals and button state are refreshed only after the header fields are filled, since
            ' they depend on the loaded record.
            Carrega_Totais_NF()
            Controla_Botoes(4)

            Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
