' Duplicates the service order shown on the form into a brand-new order, together with its
' dependent rows, then reopens the screen. Copiar_Registro first runs guard checks: a loaded
' record, a situation that allows copying, an active client, user confirmation and the minimum
' sale value. It then inserts the header and reads back the new order number into
' Codigo_Pesquisado, which every later child insert, the totals procedure, the payment copy and
' the MD5 calls use as the target. Items and services are copied inside one database transaction,
' and technical-sheet materials are copied between transactions. Equipment, maneuvers and their
' pilot, trainee and tug rows follow in a second transaction, and payments are copied after that
' transaction is committed.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD.Mapeadores.Menu
Imports Mivorio.Empresarial.BD.Repositorios.Faturamento
Imports Mivorio.Empresarial.Bibliotecas.Extensions
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.SuporteOnline.Services
Imports Application = System.Windows.Forms.Application


Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Formularios"

#Region "Rotinas Padrao"


    ''' <summary>
    ''' Copies the order whose number is in lbl_Cod into a new order. It works table by table: it
    ''' reads the key columns of the source child rows into one reusable Recordset, then issues one
    ''' INSERT…SELECT per source row that points at the new order number. The status bar is updated
    ''' before each stage, and Application.DoEvents lets the label repaint while the copy runs. Any
    ''' exception falls through to the Catch block, which cancels the transaction and reports the
    ''' error.
    ''' </summary>
    Private Sub Copiar_Registro()

        ' Every database step from the first transaction onward sits inside this Try, so a failed
        ' INSERT, CInt conversion or recordset open jumps straight to the cancellation in Catch,
        ' and no later stage runs.
        Try

            ' Every SQL statement below puts lbl_Cod.Text directly into the text as the source
            ' order number. This numeric test stops the copy when no record is loaded, for example
            ' when the label is blank or shows placeholder text, before any of that SQL is built.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            ' The situation rule only applies when the situation field holds a number. A blank
            ' situation skips the sitPermiteCopiar test entirely. With a numeric situation, the
            ' copy is blocked whenever sitPermiteCopiar is False.
            If IsNumeric(Me.txt_Status_Situacao.Text) Then
                If sitPermiteCopiar = False Then
                    MsgBox("Situação Atual do Lançamento não Permite Cópia.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' An empty client field bypasses the inactive-entity check. A filled field is
            ' converted with CInt, so non-numeric text raises an exception and ends in Catch. When
            ' Get_Entidade_Inativa returns False, the routine exits silently here; any message is
            ' left to that function.
            If Me.txt_Cliente.Text <> "" Then
                If Not Funcoes.Get_Entidade_Inativa(CInt(txt_Cliente.Text), Me.Name) Then Exit Sub
            End If

            ' The user confirms before anything is written. Answering No leaves the database
            ' untouched because no transaction has been opened yet.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Checks the minimum sale value against the source order, its carteira and its payment
            ' form, all converted with CInt from the form fields. A False result exits before the
            ' transaction starts, so a rejected copy writes nothing.
            If Not Funcoes.verificaValorMinimoVendaOrdemServico(CInt(Me.lbl_Cod.Text), CInt(Me.txt_Carteira.Text), CInt(Me.txt_FrPagto.Text), Me.Name) Then
                Exit Sub
            End If

            ' Opens the first transaction, which covers the header, items and services. If it
            ' cannot be opened, the copy stops before any INSERT.
            If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub

            Dim Status_Padrao As String = ""

            ' Chooses the status for the new header. A numeric Cod_Status_Padrao is used as is,
            ' and anything else falls back to "1". For example, "3" gives status 3, while an empty
            ' or non-numeric value gives status 1. The value goes straight into the SQL text,
            ' which is why it must be numeric.
            If IsNumeric(Me.Cod_Status_Padrao) Then
                Status_Padrao = Me.Cod_Status_Padrao
            Else
                Status_Padrao = "1"
            End If

            ' Status bar text for the header stage. DoEvents on the next line lets the main form
            ' repaint before the long INSERT blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."

            Application.DoEvents()

            ' Inserts the new header by selecting from the source row, matching columns by
            ' position. Adding a column therefore means adding it to both lists at the same place.
            ' These values are not copied: both user columns get Codigo_Usuario, CD_STATUS gets
            ' Status_Padrao, the cadastro and atualização stamps get GETDATE(), DT_EMISSAO and
            ' DT_ENTREGA get today's date, HR_ENTREGA gets the current time, and CD_ORIGEM_DADOS
            ' gets the literal 1. Everything else, including totals, discounts and
            ' CD_STATUS_SITUACAO, is carried over from the source.
            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO " &
                                                    "(CD_EMPRESA, CD_FILIAL, " &
                                                    "CD_USUARIO, " &
                                                    "CD_USUARIOAT, " &
                                                    "CD_STATUS, " &
                                                    "DT_CADASTRO, " &
                                                    "DT_ATUALIZACAO, " &
                                                    "CD_TIPO_ATENDIMENTO, " &
                                                    "CD_CLIENTE, " &
                                                    "CD_CARTEIRA, " &
                                                    "CD_FORMA_PAGAMENTO, " &
                                                    "DT_EMISSAO, " &
                                                    "CD_EQUIPAMENTO, " &
                                                    "CD_MARCA, " &
                                                    "CD_MODELO, " &
                                                    "DS_CLIENTE, " &
                                                    "DS_CONTATO, " &
                                                    "DS_EQUIPAMENTO, " &
                                                    "DS_OBS, " &
                                                    "DT_GARANTIA, " &
                                                    "DT_ENTREGA, " &
                                                    "HR_ENTREGA, " &
                                                    "NR_TELEFONE, " &
                                                    "NR_SERIE, " &
                                                    "X_ENVIAR, " &
                                                    "VL_TOTAL, " &
                                                    "NR_ITENS, " &
                                                    "NR_ANO_FABRICACAO, " &
                                                    "NR_ANO_MODELO, " &
                                                    "NR_PLACA, " &
                                                    "NR_RENAVAM, " &
                                                    "NR_QUILOMETRAGEM, " &
                                                    "HR_INICIO, " &
                                                    "CD_VENDEDOR, " &
                                                    "CD_NOTA_ENTRADA, " &
                                                    "NR_DOCUMENTO_ENTRADA, " &
                                                    "CD_ORCAMENTO, " &
                                                    "VL_DESCONTO, " &
                                                    "VL_DESCONTO_ITEM, " &
                                                    "CD_STATUS_SITUACAO, " &
                                                    "PR_DESCONTO, " &
                                                    "DS_OBS_INTERNA, " &
                                                    "VL_PRODUTOS, " &
                                                    "VL_SERVICOS, " &
                                                    "CD_ORIGEM_DADOS, " &
                                                    "NR_ATRACACAO, " &
                                                    "NR_BERCO, " &
                                                    "CD_PAIS_ORIGEM, " &
                                                    "DS_PORTO_ORIGEM, " &
                                                    "CD_PAIS_DESTINO, " &
                                                    "DS_PORTO_DESTINO, " &
                                                    "VL_LOA, " &
                                                    "NR_IMO, " &
                                                    "DS_NACIONALIDADE, " &
                                                    "DS_NAVEGACAO, " &
                                                    "DS_TIPO_CARGA, " &
                                                    "DS_MATERIAL_CARGA, " &
                                                    "VL_CARREGADO, " &
                                                    "VL_DESCARREGADO, " &
                                                    "CD_VEICULO, " &
                                                    "DS_OBS_TRANSPORTE, " &
                                                    "NR_BLOCO_OS, " &
                                                    "HR_SAIDA, " &
                                                    "HR_CHEGADA, " &
                                                    "CD_OBRA, " &
                                                    "CD_TERCEIRO, " &
                                                    "CD_TABELA_PRECO," &
                                                    "VL_FRETE, " &
                                                    "VL_FRETE_FOB, " &
                                                    "CD_MOEDA, " &
                                                    "VL_COTACAO, " &
                                                    "CD_VENDEDOR_INDICADOR)" &
                    "SELECT                             CD_EMPRESA, CD_FILIAL, " &
                                                         Codigo_Usuario & ", " &
                                                         Codigo_Usuario & ", " &
                                                         Status_Padrao & ", " &
                    "GETDATE(),   GETDATE(),      CD_TIPO_ATENDIMENTO, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CONVERT(DATE, GETDATE()), CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, DS_CLIENTE, DS_CONTATO, DS_EQUIPAMENTO, DS_OBS, DT_GARANTIA, CONVERT(DATE, GETDATE()), CONVERT(TIME, GETDATE()), NR_TELEFONE, NR_SERIE, X_ENVIAR, VL_TOTAL, NR_ITENS, NR_ANO_FABRICACAO, NR_ANO_MODELO, NR_PLACA, NR_RENAVAM, NR_QUILOMETRAGEM, HR_INICIO, CD_VENDEDOR, CD_NOTA_ENTRADA, NR_DOCUMENTO_ENTRADA, CD_ORCAMENTO, VL_DESCONTO, VL_DESCONTO_ITEM, CD_STATUS_SITUACAO, PR_DESCONTO, DS_OBS_INTERNA, VL_PRODUTOS, VL_SERVICOS, 1," &
                    "NR_ATRACACAO, NR_BERCO, CD_PAIS_ORIGEM, DS_PORTO_ORIGEM, CD_PAIS_DESTINO, DS_PORTO_DESTINO, VL_LOA, NR_IMO, DS_NACIONALIDADE, DS_NAVEGACAO, DS_TIPO_CARGA, DS_MATERIAL_CARGA, VL_CARREGADO, VL_DESCARREGADO, CD_VEICULO, DS_OBS_TRANSPORTE, NR_BLOCO_OS, HR_SAIDA, HR_CHEGADA, CD_OBRA, CD_TERCEIRO, CD_TABELA_PRECO, VL_FRETE, " &
                                                                "VL_FRETE_FOB, CD_MOEDA, VL_COTACAO, CD_VENDEDOR_INDICADOR " &
                    "FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = " & Me.lbl_Cod.Text & ")")

            ' Reads back the identity generated for TBL_ORDEM_SERVICO by the INSERT above. From
            ' here on, Codigo_Pesquisado is the target order number for every child insert, for
            ' SP_TOTAL_ORDEM_SERVICO, for CopiarPagamentos and for the MD5 calls. It must be read
            ' before any other insert into that table on this connection.
            Codigo_Pesquisado = Busca_Identity("TBL_ORDEM_SERVICO")

            ' Records an MD5 for the new header as soon as it exists. The same call is repeated
            ' near the end, after totals and payments have changed the row.
            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Pesquisado), "TBL_ORDEM_SERVICO", "")

            ' A single Recordset is reused for every child table. Each stage closes it if it is
            ' open (State = 1) before reopening it with the next query. Rst_Aux holds the query
            ' text only until the recordset is opened.
            Dim Rst As New Recordset, Rst_Aux As String

            Rst.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the item,
            ' service and equipment stages test before looping. A server-side forward-only cursor
            ' would report -1.
            Rst.CursorLocation = CursorLocationEnum.adUseClient

            ' Status bar text for the product-item stage, followed by DoEvents so the label is
            ' shown before the loop starts.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."

            Application.DoEvents()

            With Rst
                ' Closes the recordset only if it is already open, so the same block can run
                ' whatever state the recordset was left in.
                If .State = 1 Then .Close()

                ' Only the row id, item number and material are read here. The full row is copied
                ' by the INSERT…SELECT keyed on CD_ID, and CD_MATERIAL is needed for the
                ' average-cost subquery.
                Rst_Aux = "SELECT CD_ID, CD_ITEM, CD_MATERIAL FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & Me.lbl_Cod.Text

                ' Opens Rst on the item query. The current method name and form name are passed
                ' along with the connection-bound recordset.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Rst_Aux)

                Rst_Aux = String.Empty

                ' With zero source items the block is skipped and the new order gets no items. The
                ' loop then walks every source item once.
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Copies one item row into the new order, keeping the same CD_ITEM so item
                        ' numbers match between the source and the copy. Users and stamps are set
                        ' the same way as in the header. VL_CUSTO_MEDIO is not copied: a subquery
                        ' takes the current average cost from TBL_MATERIAIS_ESTOQUE for this
                        ' material at the logged-in Codigo_Filial and Codigo_Empresa. If no stock
                        ' row exists for that material, the scalar subquery gives NULL. Columns
                        ' again pair up by position.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS " & _
                                                                "(CD_ORDEM, " & _
                                                                "CD_ITEM, " & _
                                                                "CD_USUARIO, " & _
                                                                "CD_USUARIOAT, " & _
                                                                "CD_MATERIAL, " & _
                                                                "DS_MATERIAL, " & _
                                                                "DS_UNIDADE, " & _
                                                                "DT_CADASTRO, " & _
                                                                "DT_ATUALIZACAO, " & _
                                                                "NR_QUANTIDADE, " & _
                                                                "VL_UNITARIO, " & _
                                                                "VL_TOTAL, " & _
                                                                "CD_TECNICO, " & _
                                                                "DT_ENTREGA, " & _
                                                                "DS_OBS, " & _
                                                                "CD_MARCA, " & _
                                                                "CD_MODELO, " & _
                                                                "X_PROMOCAO, " & _
                                                                "PR_DESCONTO, " & _
                                                                "VL_DESCONTO, " & _
                                                                "PR_COMISSAO, " & _
                                                                "VL_DESCONTO_RATEADO, " & _
                                                                "CD_TABELA_PRECO, " & _
                                                                "CD_REQUISICAO, " & _
                                                                "DS_MOTIVO_VL_UNITARIO, " & _
                                                                "X_CANCELADO, " & _
                                                                "X_ALTEROU_DADO_BANCO, " & _
                                                                "DS_IDENTIFICACAO_DOT, " & _
                                                                "DS_IDENTIFICACAO_FOGO, " & _
                                                                "DS_MATRICULA, " & _
                                                                "X_CONSERTO_TIPO_SERVICO, " & _
                                                                "X_REFORMA_TIPO_SERVICO, " & _
                                                                "CD_OPERADOR_LIMPEZA, " & _
                                                                "DT_LIMPEZA, " & _
                                                                "HR_LIMPEZA, " & _
                                                                "DS_OBS_LIMPEZA, " & _
                                                                "CD_OPERADOR_INSPECAO_INICIAL, " & _
                                                                "X_APROVADO_INSPECAO_INICIAL, " & _
                                                                "X_REPROVADO_INSPECAO_INICIAL, " & _
                                                                "X_REPROCESSO_INSPECAO_INICIAL, " & _
                                                                "DS_LONAS_INSPECAO_INICIAL, " & _
                                                                "DS_SULCO_INSPECAO_INICIAL, " & _
                                                                "DS_LAUDO_INSPECAO_INICIAL, " & _
                                                                "CD_OPERADOR_RASPAGEM, " & _
                                                                "DT_RASPAGEM, " & _
                                                                "HR_RASPAGEM, " & _
                                                                "NR_RAIO_RASPAGEM, " & _
                                                                "NR_LARGURA_RASPAGEM, " & _
                                                                "NR_COMPRIMENTO_RASPAGEM, " & _
                                                                "X_ANGULO_C_RASPAGEM, " & _
                                                                "X_ANGULO_R_RASPAGEM, " & _
                                                                "CD_OPERADOR_NDI, " & _
                                                                "DT_NDI, " & _
                                                                "HR_NDI, " & _
                                                                "X_APROVADO_NDI, " & _
                                                                "X_REPROVADO_NDI, " & _
                                                                "DS_OBS_NDI, " & _
                                                                "CD_OPERADOR_ESCAREACAO, " & _
                                                                "DT_ESCAREACAO, " & _
                                                                "HR_ESCAREACAO, " & _
                                                                "X_BGW_ESCAREACAO, " & _
                                                                "X_BSW_ESCAREACAO, " & _
                                                                "X_BTW_ESCAREACAO, " & _
                                                                "X_EXCESSO_ESCAREACAO, " & _
                                                                "X_RET_CINTA_ESCAREACAO, " & _
                                                                "CD_OPERADOR_CIMENTACAO, " & _
                                                                "DT_CIMENTACAO, " & _
                                                                "HR_CIMENTACAO, " & _
                                                                "DS_OBS_CIMENTACAO, " & _
                                                                "CD_OPERADOR_CONSERTO, " & _
                                                                "DT_CONSERTO, " & _
                                                                "HR_CONSERTO, " & _
                                                                "NR_QUADRANTE_HUM_CONSERTO, " & _
                                                                "NR_QUADRANTE_DOIS_CONSERTO, " & _
                                                                "NR_QUADRANTE_TRES_CONSERTO, " & _
                                                                "NR_QUADRANTE_QUATRO_CONSERTO, " & _
                                                                "NR_MANCHAO_HUM_CONSERTO, " & _
                                                                "NR_MANCHAO_DOIS_CONSERTO, " & _
                                                                "NR_MANCHAO_TRES_CONSERTO, " & _
                                                                "NR_MANCHAO_QUATRO_CONSERTO, " & _
                                                                "DS_OBS_CONSERTO, " & _
                                                                "X_VAZADO_CONSERTO, " & _
                                                                "X_REFORCO_CONSERTO, " & _
                                                                "CD_OPERADOR_ENCHIMENTO, " & _
                                                                "DT_ENCHIMENTO, " & _
                                                                "HR_ENCHIMENTO, " & _
                                                                "DS_OBS_ENCHIMENTO, " & _
                                                                "CD_OPERADOR_APLICACAO_BANDA, " & _
                                                                "DT_APLICACAO_BANDA, " & _
                                                                "HR_APLICACAO_BANDA, " & _
                                                                "DS_OBS_APLICACAO_BANDA, " & _
                                                                "CD_OPERADOR_ENVELOPAMENTO, " & _
                                                                "DT_ENVELOPAMENTO, " & _
                                                                "HR_ENVELOPAMENTO, " & _
                                                                "DS_OBS_ENVELOPAMENTO, " & _
                                                                "NR_PROT_ENVELOPAMENTO, " & _
                                                                "NR_ENV_ENVELOPAMENTO, " & _
                                                                "NR_AR_ENVELOPAMENTO, " & _
                                                                "CD_OPERADOR_MONTAGEM, " & _
                                                                "DT_MONTAGEM, " & _
                                                                "HR_MONTAGEM, " & _
                                                                "DS_OBS_MONTAGEM, " & _
                                                                "CD_OPERADOR_VULCANIZACAO, " & _
                                                                "DT_VULCANIZACAO, " & _
                                                                "HR_VULCANIZACAO, " & _
                                                                "DS_OBS_VULCANIZACAO, " & _
                                                                "NR_BICO_VULCANIZACAO, " & _
                                                                "NR_CICLO_VULCANIZACAO, " & _
                                                                "CD_OPERADOR_INSPECAO_FINAL, " & _
                                                                "DT_INSPECAO_FINAL, " & _
                                                                "HR_INSPECAO_FINAL, " & _
                                                                "X_OK_INSPECAO_FINAL, " & _
                                                                "X_REPROCESSAR_INSPECAO_FINAL, " & _
                                                                "X_RECUSADO_INSPECAO_FINAL, " & _
                                                                "X_DPC_INSPECAO_FINAL, " & _
                                                                "X_PRESSAO_INSPECAO_FINAL, " & _
                                                                "X_TEMPERATURA_INSPECAO_FINAL, " & _
                                                                "NR_TEMPO_VULCANIZACAO, " & _
                                                                "DS_LAUDO_INSPECAO_FINAL, " & _
                                                                "DS_OBS_INSPECAO_FINAL, " & _
                                                                "HR_INICIAL_LIMPEZA, " & _
                                                                "HR_INICIAL_RASPAGEM, " & _
                                                                "HR_INICIAL_NDI, " & _
                                                                "HR_INICIAL_ESCAREACAO, " & _
                                                                "HR_INICIAL_CIMENTACAO, " & _
                                                                "HR_INICIAL_CONSERTO, " & _
                                                                "HR_INICIAL_ENCHIMENTO, " & _
                                                                "HR_INICIAL_APLICACAO_BANDA, " & _
                                                                "HR_INICIAL_ENVELOPAMENTO, " & _
                                                                "HR_INICIAL_MONTAGEM, " & _
                                                                "HR_INICIAL_VULCANIZACAO, " & _
                                                                "HR_INICIAL_INSPECAO_FINAL, " & _
                                                                "X_TENTATIVA_HUM_TIPO_SERVICO, " & _
                                                                "X_TENTATIVA_DOIS_TIPO_SERVICO, " & _
                                                                "X_TENTATIVA_TRES_TIPO_SERVICO, " & _
                                                                "X_TENTATIVA_QUATRO_TIPO_SERVICO, " & _
                                                                "X_TENTATIVA_CINCO_TIPO_SERVICO, " & _
                                                                "CD_DESENHO_PREPARACAO_BANDA, " & _
                                                                "CD_COXIM_PREPARACAO_BANDA, " & _
                                                                "NR_LARGURA_COXIM_PREPARACAO_BANDA, " & _
                                                                "NR_COMPRIMENTO_PREPARACAO_BANDA, " & _
                                                                "NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA, " & _
                                                                "NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA, " & _
                                                                "HR_INICIAL_PREPARACAO_BANDA, " & _
                                                                "HR_PREPARACAO_BANDA, " & _
                                                                "DT_PREPARACAO_BANDA, " & _
                                                                "CD_OPERADOR_PREPARACAO_BANDA, " & _
                                                                "DS_OBS_PREPARACAO_BANDA, " & _
                                                                "NR_FICHA_OS, " & _
                                                                "NR_SITTRIBUTARIA_ECF, " & _
                                                                "CD_DEPARTAMENTO, " & _
                                                                "CD_SUBDEPARTAMENTO, " & _
                                                                "VL_CUSTO_MEDIO, " & _
                                                                "VL_UNITARIO_MOEDA, " & _
                                                                "VL_TOTAL_MOEDA, " & _
                                                                "CD_OBRA, " & _
                                                                "CD_LOTE, " & _
                                                                "CD_ALMOXARIFADO, " & _
                                                                "NR_ALTURA, " & _
                                                                "NR_COMPRIMENTO, " & _
                                                                "NR_ESPESSURA, " & _
                                                                "NR_LARGURA, " & _
                                                                "NR_LARGURA_ITEM, " & _
                                                                "NR_QUANTIDADE_METRAGEM, " & _
                                                                "NR_INDICE_PESO, " & _
                                                                "NR_CORTE, " & _
                                                                "NR_DENSIDADE)" & _
                                    "SELECT                               " & Codigo_Pesquisado & ",CD_ITEM, " & _
                                                                                                  Codigo_Usuario & ", " & _
                                                                                                  Codigo_Usuario & ", " & _
                                                                                "CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, GETDATE()  , GETDATE()     , NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_TECNICO, DT_ENTREGA, DS_OBS, CD_MARCA, CD_MODELO, X_PROMOCAO, PR_DESCONTO, VL_DESCONTO, PR_COMISSAO, VL_DESCONTO_RATEADO, CD_TABELA_PRECO, CD_REQUISICAO, DS_MOTIVO_VL_UNITARIO, X_CANCELADO, X_ALTEROU_DADO_BANCO, DS_IDENTIFICACAO_DOT, DS_IDENTIFICACAO_FOGO, DS_MATRICULA, X_CONSERTO_TIPO_SERVICO, X_REFORMA_TIPO_SERVICO, CD_OPERADOR_LIMPEZA, DT_LIMPEZA, HR_LIMPEZA, DS_OBS_LIMPEZA, CD_OPERADOR_INSPECAO_INICIAL, X_APROVADO_INSPECAO_INICIAL, X_REPROVADO_INSPECAO_INICIAL, X_REPROCESSO_INSPECAO_INICIAL, DS_LONAS_INSPECAO_INICIAL, DS_SULCO_INSPECAO_INICIAL, DS_LAUDO_INSPECAO_INICIAL, CD_OPERADOR_RASPAGEM, DT_RASPAGEM, HR_RASPAGEM, NR_RAIO_RASPAGEM, NR_LARGURA_RASPAGEM, NR_COMPRIMENTO_RASPAGEM, X_ANGULO_C_RASPAGEM, X_ANGULO_R_RASPAGEM, CD_OPERADOR_NDI, DT_NDI, HR_NDI, X_APROVADO_NDI, X_REPROVADO_NDI, DS_OBS_NDI, CD_OPERADOR_ESCAREACAO, DT_ESCAREACAO, HR_ESCAREACAO, X_BGW_ESCAREACAO, X_BSW_ESCAREACAO, X_BTW_ESCAREACAO, X_EXCESSO_ESCAREACAO, X_RET_CINTA_ESCAREACAO, CD_OPERADOR_CIMENTACAO, DT_CIMENTACAO, HR_CIMENTACAO, DS_OBS_CIMENTACAO, CD_OPERADOR_CONSERTO, DT_CONSERTO, HR_CONSERTO, NR_QUADRANTE_HUM_CONSERTO, NR_QUADRANTE_DOIS_CONSERTO, NR_QUADRANTE_TRES_CONSERTO, NR_QUADRANTE_QUATRO_CONSERTO, NR_MANCHAO_HUM_CONSERTO, NR_MANCHAO_DOIS_CONSERTO, NR_MANCHAO_TRES_CONSERTO, NR_MANCHAO_QUATRO_CONSERTO, " &
                                                    "DS_OBS_CONSERTO, X_VAZADO_CONSERTO, X_REFORCO_CONSERTO, CD_OPERADOR_ENCHIMENTO, DT_ENCHIMENTO, HR_ENCHIMENTO, DS_OBS_ENCHIMENTO, CD_OPERADOR_APLICACAO_BANDA, DT_APLICACAO_BANDA, HR_APLICACAO_BANDA, DS_OBS_APLICACAO_BANDA, CD_OPERADOR_ENVELOPAMENTO, DT_ENVELOPAMENTO, HR_ENVELOPAMENTO, DS_OBS_ENVELOPAMENTO, NR_PROT_ENVELOPAMENTO, NR_ENV_ENVELOPAMENTO, NR_AR_ENVELOPAMENTO, CD_OPERADOR_MONTAGEM, DT_MONTAGEM, HR_MONTAGEM, DS_OBS_MONTAGEM, CD_OPERADOR_VULCANIZACAO, DT_VULCANIZACAO, HR_VULCANIZACAO, DS_OBS_VULCANIZACAO, NR_BICO_VULCANIZACAO, NR_CICLO_VULCANIZACAO, CD_OPERADOR_INSPECAO_FINAL, DT_INSPECAO_FINAL, HR_INSPECAO_FINAL, X_OK_INSPECAO_FINAL, X_REPROCESSAR_INSPECAO_FINAL, X_RECUSADO_INSPECAO_FINAL, X_DPC_INSPECAO_FINAL, X_PRESSAO_INSPECAO_FINAL, X_TEMPERATURA_INSPECAO_FINAL, NR_TEMPO_VULCANIZACAO, DS_LAUDO_INSPECAO_FINAL, DS_OBS_INSPECAO_FINAL, HR_INICIAL_LIMPEZA, HR_INICIAL_RASPAGEM, HR_INICIAL_NDI, HR_INICIAL_ESCAREACAO, HR_INICIAL_CIMENTACAO, HR_INICIAL_CONSERTO, HR_INICIAL_ENCHIMENTO, HR_INICIAL_APLICACAO_BANDA, HR_INICIAL_ENVELOPAMENTO, HR_INICIAL_MONTAGEM, HR_INICIAL_VULCANIZACAO, HR_INICIAL_INSPECAO_FINAL, X_TENTATIVA_HUM_TIPO_SERVICO, X_TENTATIVA_DOIS_TIPO_SERVICO, X_TENTATIVA_TRES_TIPO_SERVICO, X_TENTATIVA_QUATRO_TIPO_SERVICO, X_TENTATIVA_CINCO_TIPO_SERVICO, CD_DESENHO_PREPARACAO_BANDA, CD_COXIM_PREPARACAO_BANDA, NR_LARGURA_COXIM_PREPARACAO_BANDA, NR_COMPRIMENTO_PREPARACAO_BANDA, NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA, NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA, HR_INICIAL_PREPARACAO_BANDA, HR_PREPARACAO_BANDA, DT_PREPARACAO_BANDA, CD_OPERADOR_PREPARACAO_BANDA, DS_OBS_PREPARACAO_BANDA, NR_FICHA_OS, NR_SITTRIBUTARIA_ECF, CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, " &
                                                    "(SELECT VL_CUSTO_MEDIO FROM TBL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & "), VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_LOTE, CD_ALMOXARIFADO, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE FROM DBO.TBL_ORDEM_SERVICO_ITENS WITH (NOLOCK) WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")

                        ' Called once for each copied item with the new order number, the item
                        ' number shared by the source and the copy, and the "ORDEM_SERVICO_ITEM"
                        ' tag. It runs after the item INSERT, so the row already exists when it is
                        ' called.
                        Atualiza_Registro_D4(Codigo_Pesquisado, Rst.Fields("CD_ITEM").Value, "ORDEM_SERVICO_ITEM", False, 0)

                        ' Moves to the next source item. Without this the While loop would insert
                        ' the same item forever.
                        .MoveNext()
                    End While
                End If

            End With

            ' Status bar text for the service stage, then DoEvents.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."

            Application.DoEvents()

            With Rst
                If .State = 1 Then .Close()

                ' Reads whole service rows because the loop needs CD_ITEM. Unlike items and
                ' equipment, each service copy is located by the pair (CD_ORDEM, CD_ITEM) and not
                ' by CD_ID.
                Rst_Aux = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & Me.lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Rst_Aux)

                Rst_Aux = String.Empty

                ' An order without services skips the loop, so the new order simply has none.
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Copies the service row that matches the source order and the current
                        ' CD_ITEM into the new order, keeping the item number. Only the user
                        ' columns and the two timestamps are replaced. Technician, times,
                        ' hour-meter readings, prices and discounts are carried over unchanged.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS " &
                                               "(CD_ORDEM," &
                                                 "CD_ITEM, " &
                                                 "CD_USUARIO, " &
                                                 "CD_USUARIOAT, " &
                                                 "CD_TECNICO, " &
                                                 "CD_SERVICO, " &
                                                 "DS_SERVICO, " &
                                                 "DT_CADASTRO, " &
                                                 "DT_ATUALIZACAO, " &
                                                 "NR_QUANTIDADE, " &
                                                 "VL_UNITARIO, " &
                                                 "VL_TOTAL, " &
                                                 "DS_OBS, " &
                                                 "PR_DESCONTO, " &
                                                 "VL_DESCONTO, " &
                                                 "PR_COMISSAO, " &
                                                 "HR_FIM, " &
                                                 "HR_INICIO, " &
                                                 " HR_FIM_MANHA, " &
                                                 "HR_FIM_TARDE, " &
                                                 "HR_INICIO_MANHA, " &
                                                 "HR_INICIO_TARDE, " &
                                                 "CD_DEPARTAMENTO, " &
                                                 "CD_SUBDEPARTAMENTO, " &
                                                 "NR_HORIMETRO_INICIAL, " &
                                                 "NR_HORIMETRO_FINAL, " &
                                                 "DT_SERVICO, " &
                                                 "VL_UNITARIO_MOEDA, " &
                                                 "VL_TOTAL_MOEDA, " &
                                                 "CD_OBRA)" &
                              "SELECT                                  " & Codigo_Pesquisado & ", CD_ITEM, " & _
                                                                           Codigo_Usuario & ", " & _
                                                                           Codigo_Usuario & ", CD_TECNICO, CD_SERVICO, DS_SERVICO, GETDATE(),   GETDATE(),      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_OBS, PR_DESCONTO, VL_DESCONTO, PR_COMISSAO, HR_FIM, HR_INICIO,  HR_FIM_MANHA, HR_FIM_TARDE, HR_INICIO_MANHA, HR_INICIO_TARDE, CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, NR_HORIMETRO_INICIAL, NR_HORIMETRO_FINAL, DT_SERVICO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE (CD_ORDEM = " & Me.lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Same follow-up call as for items, here with the "ORDEM_SERVICO_SERVICOS"
                        ' tag and the new order number with the copied service item number.
                        Atualiza_Registro_D4(Codigo_Pesquisado, Rst.Fields("CD_ITEM").Value, "ORDEM_SERVICO_SERVICOS", False, 0)

                        .MoveNext()
                    End While
                End If

            End With

            ' Ends the first transaction, so the header, items and services are final before
            ' OrdemServicosServico copies the technical-sheet materials. That call is made outside
            ' any transaction opened by this routine.
            Procedures.Transacao_Finalizar(Me)

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Matéria Prima."

            Application.DoEvents()

            ' Built with the logged-in user, branch and company, the same globals that stamp the
            ' rows copied above.
            Dim servico As New OrdemServicosServico(Codigo_Usuario, Codigo_Filial, Codigo_Empresa)

            Dim ordemServico As Integer = CInt(Me.lbl_Cod.Text)

            ' Copies technical-sheet material from the source order number to the new order
            ' number. The items it may relate to were already written under the new order in the
            ' earlier stages.
            servico.CopiarMaterialFichaTecnicaOrdemServico(ordemServico, Codigo_Pesquisado)

            ' Opens the second transaction, which covers equipment, maneuvers and their crew rows,
            ' and the totals procedure.
            Procedures.Transacao_Iniciar(Me)


            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Equipamentos."

            Application.DoEvents()

            With Rst
                If .State = 1 Then .Close()

                ' Only row ids are read; each equipment row is then copied whole by its CD_ID.
                Rst_Aux = "SELECT CD_ID FROM DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS WHERE CD_ORDEM = " & Me.lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Rst_Aux)

                Rst_Aux = String.Empty

                ' With zero equipment rows the loop is skipped.
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Copies one equipment row into the new order, keeping CD_ITEM and
                        ' CD_EQUIPAMENTO. The creating and updating users get Codigo_Usuario, and
                        ' both dates get GETDATE(). Vehicle, berthing, weighing and
                        ' electrical-test columns are carried over unchanged. Equipment rows get
                        ' no follow-up Atualiza_Registro_D4 call.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS " &
                                               "(CD_ORDEM, " &
                                                  "CD_ITEM, " &
                                                  "CD_EQUIPAMENTO, " &
                                                  "CD_USUARIO, " &
                                                  "DT_CADASTRO, " &
                                                  "CD_USUARIOAT, " &
                                                  "DT_ATUALIZACAO, " &
                                                  "DS_OBS, " &
                                                  "NR_ANO_FABRICACAO, " &
                                                  "NR_ANO_MODELO, " &
                                                  "NR_PLACA, " &
                                                  "NR_RENAVAM, " &
                                                  "NR_QUILOMETRAGEM, " &
                                                  "DT_GARANTIA, " &
                                                  "DT_ENTREGA, " &
                                                  "HR_ENTREGA, " &
                                                  "HR_INICIO, " &
                                                  "NR_SERIE, " &
                                                  "CD_MARCA, " &
                                                  "CD_MODELO, " &
                                                  "DS_EQUIPAMENTO, " &
                                                  "DS_CALADO_CHEGADA, " &
                                                  "DS_CALADO_SAIDA, " &
                                                  "HR_CHEGADA, " &
                                                  "DT_ATRACACAO, " &
                                                  "HR_ATRACACAO, " &
                                                  "DT_DESATRACACAO, " &
                                                  "HR_DESATRACACAO, " &
                                                  "NR_QTD_PESAGEM, " &
                                                  "VL_PESO, " &
                                                  "DS_ARMAZEM_ORIGEM, " &
                                                  "DS_ARMAZEM_DESTINO, " &
                                                  "DS_ARMADOR, " &
                                                  "NR_REMOCOES, " &
                                                  "NR_TRANSBORDO_CARGA, " &
                                                  "DS_ELETRONICO_MARCA, " &
                                                  "DS_ELETRONICO_MODELO, " &
                                                  "DS_ELETRONICO_POTENCIA, " &
                                                  "DS_ELETRONICO_RPM, " &
                                                  "DS_ELETRONICO_TENSAO, " &
                                                  "DS_ELETRONICO_SETOR, " &
                                                  "DS_ELETRONICO_NRO_SERIE, " &
                                                  "DS_ELETRONICO_CORRENTE, " &
                                                  "DS_ELETRONICO_DEFEITO, " &
                                                  "DS_ELETRONICO_SOLUCAO, " &
                                                  "DS_ELETRONICO_TESTE_VAZIO, " &
                                                  "DS_ELETRONICO_ISOLACAO_BOB_MASSA, " &
                                                  "DS_ELETRONICO_ISOLACAO_BOB_BOB)" &
                                   "SELECT                                       " & Codigo_Pesquisado & ", CD_ITEM, CD_EQUIPAMENTO, " & _
                                                                                                          Codigo_Usuario & ", GETDATE()," & _
                                                                                                          Codigo_Usuario & ", GETDATE(),      DS_OBS, NR_ANO_FABRICACAO, NR_ANO_MODELO, NR_PLACA, NR_RENAVAM, NR_QUILOMETRAGEM, DT_GARANTIA, DT_ENTREGA, HR_ENTREGA, HR_INICIO, NR_SERIE, CD_MARCA, CD_MODELO, DS_EQUIPAMENTO, DS_CALADO_CHEGADA, DS_CALADO_SAIDA, HR_CHEGADA, DT_ATRACACAO, HR_ATRACACAO, DT_DESATRACACAO, HR_DESATRACACAO, NR_QTD_PESAGEM, VL_PESO, DS_ARMAZEM_ORIGEM, DS_ARMAZEM_DESTINO, DS_ARMADOR, NR_REMOCOES, NR_TRANSBORDO_CARGA, DS_ELETRONICO_MARCA, DS_ELETRONICO_MODELO, DS_ELETRONICO_POTENCIA, DS_ELETRONICO_RPM, DS_ELETRONICO_TENSAO, DS_ELETRONICO_SETOR, DS_ELETRONICO_NRO_SERIE, DS_ELETRONICO_CORRENTE, DS_ELETRONICO_DEFEITO, DS_ELETRONICO_SOLUCAO, DS_ELETRONICO_TESTE_VAZIO, DS_ELETRONICO_ISOLACAO_BOB_MASSA, DS_ELETRONICO_ISOLACAO_BOB_BOB FROM DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS WITH (NOLOCK) WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")

                        .MoveNext()
                    End While
                End If

            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras."

            Application.DoEvents()

            ' The maneuver stages skip the RecordCount test. The While Not EOF loops already run
            ' zero times when a table has no rows for the source order.
            If Rst.State = 1 Then Rst.Close()

            ' Lists the maneuver item numbers of the source order. Each one is copied separately
            ' in the loop below.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, String.Format("Select CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS where CD_ORDEM = {0}", Me.lbl_Cod.Text))

            While Not Rst.EOF

                ' In this String.Format, {0} is the new order, {1} and {2} are the current user,
                ' {3} is the source order and {4} is the maneuver item. CD_ITEM is copied
                ' unchanged, and the pilot, trainee and tug stages below rely on that. Their
                ' CD_ITEM_ORDEM values, also copied unchanged, then still match a maneuver item of
                ' the new order.
                CnBanco.Execute(String.Format("Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS(CD_ORDEM,           CD_ITEM,CD_PRATICAGEM_NAVIO,CD_TABELA_PRECO,CD_PRATICAGEM_ARMADOR,CD_MATERIAL,NR_QUANTIDADE,VL_UNITARIO,VL_TOTAL,VL_DESCONTO,PR_DESCONTO,DT_INICIO,HR_INICIO,DT_FIM,HR_FIM,CD_PRATICAGEM_BERCO,VL_CALADO_FW,VL_CALADO_AFT,DS_OBSERVACOES,CD_USUARIO,      CD_USUARIOAT,    DT_CADASTRO,DT_ATUALIZACAO)" & vbCrLf &
                                "                                (Select                                            {0},CD_ITEM,CD_PRATICAGEM_NAVIO,CD_TABELA_PRECO,CD_PRATICAGEM_ARMADOR,CD_MATERIAL,NR_QUANTIDADE,VL_UNITARIO,VL_TOTAL,VL_DESCONTO,PR_DESCONTO,DT_INICIO,HR_INICIO,DT_FIM,HR_FIM,CD_PRATICAGEM_BERCO,VL_CALADO_FW,VL_CALADO_AFT,DS_OBSERVACOES,{1},{2},GETDATE()  ,GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS where CD_ORDEM = {3} and CD_ITEM = {4})", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, Me.lbl_Cod.Text, Rst.Fields("CD_ITEM").Value))

                Rst.MoveNext()

            End While

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras - Praticos."

            Application.DoEvents()

            If Rst.State = 1 Then Rst.Close()

            ' Pilot rows are identified by the maneuver they belong to (CD_ITEM_ORDEM) and their
            ' own CD_ITEM. Both are read so each row can be copied exactly.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, String.Format("Select CD_ITEM_ORDEM,CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {0}", Me.lbl_Cod.Text))

            While Not Rst.EOF

                ' Copies one pilot row with its participation percentage. Here {4} is the maneuver
                ' item and {5} the pilot item, both kept as they are. For example, source row
                ' (order 120, maneuver 2, item 1) becomes (new order, 2, 1).
                CnBanco.Execute(String.Format("Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO(CD_ORDEM,          CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICO,PR_PARTICIPACAO,CD_USUARIO,      CD_USUARIOAT      ,DT_CADASTRO,DT_ATUALIZACAO)" & vbCrLf &
                                 "                                 (Select                                                   {0},CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICO,PR_PARTICIPACAO,{1},{2},GETDATE()  ,GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {3} and CD_ITEM_ORDEM = {4} and CD_ITEM = {5})", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, Me.lbl_Cod.Text, Rst.Fields("CD_ITEM_ORDEM").Value, Rst.Fields("CD_ITEM").Value))

                Rst.MoveNext()

            End While

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras - Praticantes."

            Application.DoEvents()

            If Rst.State = 1 Then Rst.Close()

            ' Trainee rows use the same two-part key as pilots: maneuver item and own item.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, String.Format("Select CD_ITEM_ORDEM,CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {0}", Me.lbl_Cod.Text))

            While Not Rst.EOF

                ' Copies one trainee row under the new order, keeping both item numbers. Only the
                ' users and timestamps are replaced.
                CnBanco.Execute(String.Format("Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE(CD_ORDEM,           CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICANTE,CD_USUARIO      ,CD_USUARIOAT    ,DT_CADASTRO,DT_ATUALIZACAO)" & vbCrLf &
                                 "                                 (Select                                                       {0},CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICANTE,{1},{2},GETDATE(),GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {3} and CD_ITEM_ORDEM = {4} and CD_ITEM = {5})", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, Me.lbl_Cod.Text, Rst.Fields("CD_ITEM_ORDEM").Value, Rst.Fields("CD_ITEM").Value))

                Rst.MoveNext()

            End While

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras - Rebocadores."

            Application.DoEvents()

            If Rst.State = 1 Then Rst.Close()

            ' Tug rows are read with the same two-part key.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, String.Format("Select CD_ITEM_ORDEM,CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR where CD_ORDEM = {0}", Me.lbl_Cod.Text))

            While Not Rst.EOF

                ' Copies one tug row with its observation text, keeping both item numbers.
                CnBanco.Execute(String.Format("Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR(CD_ORDEM,           CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_REBOCADOR,DS_OBSERVACAO,CD_USUARIO,      CD_USUARIOAT    ,DT_CADASTRO,DT_ATUALIZACAO)" & vbCrLf &
                                 "                                 (Select                                                      {0},CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_REBOCADOR,DS_OBSERVACAO,{1},{2},GETDATE(),GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR where CD_ORDEM = {3} and CD_ITEM_ORDEM = {4} and CD_ITEM = {5})", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, Me.lbl_Cod.Text, Rst.Fields("CD_ITEM_ORDEM").Value, Rst.Fields("CD_ITEM").Value))

                Rst.MoveNext()

            End While

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."

            Application.DoEvents()

            ' The totals procedure runs last, once every item, service, equipment and maneuver row
            ' of the new order exists. It runs inside the second transaction, so it is committed
            ' together with those rows.
            CnBanco.Execute("SP_TOTAL_ORDEM_SERVICO " & Codigo_Pesquisado)

            ' The recordset is still open from the tug stage. Closing it here frees the connection
            ' before the commit.
            Rst.Close()
            Rst = Nothing


            ' Commits the second transaction. If the commit fails, payments, MD5 updates and the
            ' success message are all skipped.
            If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub

            ' The payment service is bound to service-order payments of type Pagar. The source is
            ' taken from txt_Codigo, while the copy below targets Codigo_Pesquisado.
            Dim servicoPagamento As PagamentoLancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.OrdemServico,
                                                                                                Enumeradores.TipoPagamento.Pagar,
                                                                                                CInt(txt_Codigo.Text))

            ' Copies the payment entries of the source into the new order after both transactions
            ' are done, passing False as the last argument.
            servicoPagamento.CopiarPagamentos(OrigemPagamento.OrdemServico, Codigo_Pesquisado, False)


            ' MD5s are written again for the header, items and services after totals and payments
            ' have run. Only these three tables are covered; the equipment and maneuver tables are
            ' not.
            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Pesquisado), "TBL_ORDEM_SERVICO", "")
            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Pesquisado), "TBL_ORDEM_SERVICO_ITENS", "")
            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Pesquisado), "TBL_ORDEM_SERVICO_SERVICOS", "")

            ' The success message appears only after every stage has finished. Localizar is then
            ' called while Codigo_Pesquisado still holds the new order number.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception

            ' The cancellation is wrapped in its own Try so that an exception from
            ' Transacao_Cancelar does not stop the original error from reaching Trata_Erros.
            ' Cancellation is attempted even when the failure happened before a transaction was
            ' opened or between the two transactions.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try

            ' Adds the method name to the exception message before passing it to Trata_Erros with
            ' the form name.
            Dim Descricao = ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name
            Trata_Erros(Descricao, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#End Region
End Class
