' Saves a branch's service-order settings from this form into TBL_CONFIGURACOES_ORDEM_SERVICO
' through the ADODB recordset TbConfiguracao_Pedidos. Gravar first checks the required codes,
' marking each missing one on the main form's ErrorProvider. It stops if any error is shown, or if
' a new record would duplicate an existing company/branch configuration. It then inserts or edits
' the row and writes it. After that it puts the new identity into lbl_Cod and reloads the record
' through Localizar, using the shared Codigo_Pesquisado.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Does nothing while the save button is disabled, so a blocked form never writes.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a Tab to move focus off the control being edited. The DoEvents below lets
            ' that keystroke and the status text be processed before any field is read.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' These checks only flag fields and do not exit, so every missing required code is
            ' marked in one pass. The decision to stop is made once, below.
            If IsNumeric(txt_Empresa.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Filial.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Status_Situacao.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Checks every control of the form for an error mark, including marks set elsewhere.
            ' If any is found, the user is warned, focus goes to a flagged control, and nothing is
            ' written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A non-numeric lbl_Cod means a new record. Only then is the company/branch pair
            ' looked up, and any non-empty CD_FILIAL result blocks a second configuration for that
            ' branch.
            If IsNumeric(lbl_Cod.Text) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."
                System.Windows.Forms.Application.DoEvents()

                Dim stsQuery = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text, "", "")
                If stsQuery <> "" Then
                    MsgBox("Já Existe uma Configuração de Ordem de Serviço para a Filial Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia()

            Dim TxtSQL As String = ""
            ' A closed recordset is opened with CD_CONFIGURACAO = 0 to get an empty set that
            ' carries the table's columns, using a dynamic, pessimistically locked cursor. If it
            ' is already open it is reused, and the row edited is whichever row it is currently
            ' on.
            With TbConfiguracao_Pedidos
                If .State = 0 Then
                    TxtSQL = "SELECT * FROM DBO.TBL_CONFIGURACOES_ORDEM_SERVICO WHERE (CD_CONFIGURACAO = 0)"
                    .Open(TxtSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    TxtSQL = String.Empty
                End If

                ' Only a new record gets AddNew and the creating user in CD_USUARIO. CD_USUARIOAT
                ' is overwritten on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text

                ' Each optional code is stored only when it is numeric. Empty or other text
                ' becomes NULL, so clearing a field removes the setting instead of failing.
                If IsNumeric(txt_Status_Padrao.Text) Then
                    .Fields("CD_STATUS_PADRAO").Value = txt_Status_Padrao.Text
                Else
                    .Fields("CD_STATUS_PADRAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_NF.Text) Then
                    .Fields("CD_SERIE_PADRAO_NF").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_NFS.Text) Then
                    .Fields("CD_SERIE_PADRAO_NFS").Value = txt_Serie_Padrao_NFS.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NFS").Value = DBNull.Value
                End If

                If IsNumeric(txt_TipoDoc_Entrada.Text) Then
                    .Fields("CD_TIPO_DOCUMENTO_ENTRADA").Value = txt_TipoDoc_Entrada.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO_ENTRADA").Value = DBNull.Value
                End If

                If IsNumeric(txt_TipoDoc_Devolucao.Text) Then
                    .Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value = txt_TipoDoc_Devolucao.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Forma_Pagamento.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_Forma_Pagamento.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                End If

                ' Each flag stores the combo's SelectedIndex, meaning the item's position in the
                ' list. For example, picking the second item stores 1, and a combo with no
                ' selection stores -1. Reordering a combo's items changes what existing rows mean.
                .Fields("X_EXIBIR_OS_CANCELADA").Value = cmb_Exibir_OS_Cancelada.SelectedIndex
                .Fields("X_PERMITIR_ALTERAR_OBS_TRANSPORTE_OS_FATURADA").Value = cmb_OBS_Transporte.SelectedIndex
                .Fields("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                .Fields("X_VALIDA_ESTOQUE_MATERIA_PRIMA").Value = cmb_Validar_Estoque_Materia_Prima.SelectedIndex
                .Fields("X_VALIDAR_PENDENCIA_FINANCEIRA").Value = cmb_Validar_Pendencia_Financeira_NF.SelectedIndex
                .Fields("X_CLIENTE_OBRIGATORIO").Value = cmb_Obrigatorio_Informar_Cliente.SelectedIndex
                ' The timestamp comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_IMPORTAR_OBS_ITEM_OS_PARA_NF").Value = Cmb_Importar_OBS_Item_OS_Para_NF.SelectedIndex
                .Fields("NR_TELA_ORDEM_SERVICO_ABRIR").Value = cmb_Abre_Ordem_Servico.SelectedIndex
                .Fields("X_DESATIVAR_SITUACAO").Value = cmb_Desativar_Situacao.SelectedIndex
                .Fields("X_FINALIZAR_ORDEM_SERVICO_GERAR_ORCAMENTO").Value = cmb_Finalizar_OS_Gerar_Orcamento.SelectedIndex
                .Fields("X_TECNICO_VENDEDOR").Value = cmb_Tecnico_Vendedor.SelectedIndex
                .Fields("X_ATUALIZA_REGRA_OBS_GERAR_NF").Value = cmb_Regra_Obs_Gerar_NF.SelectedIndex
                .Fields("X_GRAVA_OBS_CADASTRO_CLIENTE_NA_OBS_DA_OS").Value = cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.SelectedIndex
                .Fields("X_GERAR_PARCELAS_DT_ENTREGA").Value = cmb_Parcelas_DtEntrega.SelectedIndex
                .Fields("X_GERAR_ANOTACAO_AGENDA_COMPROMISSO_INDIVIDUAL_PRODUTO_DATA_ENTREGA").Value = cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.SelectedIndex
                .Fields("X_GERAR_ORDEM_PRODUCAO_SOMENTE_PRODUTOS").Value = cmb_Gerar_OP_Somente_Produtos.SelectedIndex
                .Fields("X_VALIDA_ESTOQUE_QUANTIDADE_ORDEM_SERVICO_ANTERIOR").Value = cmb_Validar_Estoque_Ordem_Servico.SelectedIndex
                .Fields("X_GERAR_VEICULO_OS_AGRUPADA").Value = cmbVeiculoOsAgrupada.SelectedIndex
                .Fields("X_CALCULAR_ESTOQUE_DATA_ENTREGA").Value = cmbCalcularEstoqueDataEntrega.SelectedIndex

                ' Writes the new or edited row to the table.
                .Update()
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert, lbl_Cod receives the table's new identity, so later saves take the
            ' edit path instead of adding again.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_ORDEM_SERVICO")


            ' Codigo_Pesquisado must be set before Localizar, which reloads the form with the
            ' saved record.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' When the recordset is open and on a record, pending field changes are cancelled so
            ' they do not carry into the next save. The error is then reported along with this
            ' method's name.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
