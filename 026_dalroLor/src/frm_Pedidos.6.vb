' Holds the order screen's private routines for building the header insert of an emitted note,
' resolving a tax nature code, renumbering imported items, printing reports, and starting an edit,
' a cancel or a delete. The order key on screen (lbl_Cod.Text) drives nearly every query and
' decides whether a record is treated as saved. Before a subform opens, frm_Chamou is set to the
' form name plus a suffix, and Variaveis.X_Autorizou_Credito is read back afterwards. Long steps
' write to frm_Principal's status bar and call Application.DoEvents so it repaints, and failures
' are routed to Trata_Erros along with the method name.
#Region "[IMPORTS]"

Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.IntegracaoBigData.Entidades
Imports nMivorio_Contas_Pagar.Telas.Contas_a_Pagar
Imports Mivorio.Empresarial.Bibliotecas.Extensoes
Imports Mivorio.Empresarial.Bibliotecas.Tabelas
Imports Mivorio.Empresarial.Bibliotecas.Traducao
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Classes
Imports Mivorio.Empresarial.BD.Extensoes
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento.Pedido
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Extensoes.UtilitarioData
Imports Mivorio.Empresarial.Utilitarios.Extensoes.UtilitarioObjetos
Imports Mivorio.Empresarial.Utilitarios.Extensoes.UtilitarioTexto
Imports Mivorio.Empresarial.Utilitarios.Html
Imports Mivorio.Empresarial.Utilitarios.Json
Imports Mivorio.FormBase
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Extensoes.Nota
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utilitarios

#End Region

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "[MÉTODOS PRIVADOS]"

    ''' <summary>
    ''' Builds a column-to-value dictionary from the form fields, the order row and server lookups,
    ''' and returns the INSERT script for TBL_NOTAS_EMITIDAS made by GerarScriptSqlInserirDados
    ''' without running it. Text values go through FormatarTexto, while SQL expressions such as
    ''' GETDATE() or a subselect are added as plain strings so they reach the script as SQL. Keys
    ''' are space-padded; Dictionary.Add throws on a repeated key, so each column may be added only
    ''' once.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosCabecalhoOutrasNotasEmitidas(codigoSerieNotaFiscal As String, codigoTipoDocumento As String) As String
        Dim Dic_Campos As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Dim atualizarDataHoraSaidaServidor As Boolean
        Dim dataSaidaServidor As String
        Dim horaSaidaServidor As Object
        Dim codigoNotaFiscal As String
        Dim codigoTransportadoraRedespacho As String
        Dim codigoIndicadorPresenca As Integer
        Dim numeroInscricaoEstadualSubstitutoTributario As String

        ' The same flag feeds both the date lookup and the time lookup, so the server date and
        ' time are chosen consistently.
        atualizarDataHoraSaidaServidor = IsAtualizarDataHoraSaidaServidor()
        dataSaidaServidor = BuscarDataSaidaServidor(atualizarDataHoraSaidaServidor)
        horaSaidaServidor = BuscarHoraSaidaServidor(atualizarDataHoraSaidaServidor)
        codigoIndicadorPresenca = BuscarNumeroIndicadorPresenca()
        numeroInscricaoEstadualSubstitutoTributario = BuscarNumeroInscricaoEstadualSubstitutoTributario()
        ' Despite its name, this variable holds the order's NR_ORDEM_COMPRA column, which is
        ' copied into the note's NR_ORDEM_COMPRA at the end of the dictionary.
        codigoNotaFiscal = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras" _
                                                      , Me.Name,
                                                       "NR_ORDEM_COMPRA",
                                                       "TBL_PEDIDOS",
                                                       String.Format("CD_PEDIDO = {0}", lbl_Cod.Text),
                                                       "",
                                                       "")
        ' The redispatch carrier is read from the stored order row, not from a screen field, and
        ' is later passed through IsNumerico.
        codigoTransportadoraRedespacho = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras" _
                                                      , Me.Name,
                                                       "CD_TRANSPORTADOR_REDESPACHO",
                                                       "TBL_PEDIDOS",
                                                       String.Format("CD_PEDIDO = {0}", lbl_Cod.Text),
                                                       "",
                                                       "")

        Dic_Campos.Add("CD_EMPRESA                        ", Variaveis.Codigo_Empresa)
        Dic_Campos.Add("CD_FILIAL                         ", Variaveis.Codigo_Filial)
        Dic_Campos.Add("CD_ENTIDADE                       ", txt_Cliente.Text)
        Dic_Campos.Add("CD_SERIE_NF                       ", IsNumerico(codigoSerieNotaFiscal))
        Dic_Campos.Add("CD_TIPODOCUMENTO                  ", codigoTipoDocumento)
        Dic_Campos.Add("CD_ORIGEM_DADOS                   ", 19)
        Dic_Campos.Add("CD_STATUS                         ", 1)
        Dic_Campos.Add("CD_PEDIDO                         ", lbl_Cod.Text)
        Dic_Campos.Add("CD_CARTEIRA                       ", txt_Carteira.Text)
        Dic_Campos.Add("CD_FORMA_PAGAMENTO                ", txt_FrPagto.Text)
        Dic_Campos.Add("CD_FRETE                          ", txt_Frete.Text)
        Dic_Campos.Add("CD_VENDEDOR                       ", txt_Vendedor.Text)
        Dic_Campos.Add("DT_SAIDA                          ", FormatarTexto(dataSaidaServidor))
        Dic_Campos.Add("HR_SAIDA                          ", FormatarTexto(horaSaidaServidor))
        Dic_Campos.Add("CD_TRANSPORTADOR                  ", IsNumerico(txt_Transportador.Text))
        Dic_Campos.Add("CD_VEICULO                        ", IsNumerico(txt_Veiculo.Text))
        Dic_Campos.Add("NR_QUANTIDADE                     ", FormatarMoedaBrlToUsd(txt_NrVolumes.Text))
        Dic_Campos.Add("CD_USUARIO                        ", Variaveis.Codigo_Usuario)
        Dic_Campos.Add("CD_USUARIOAT                      ", Variaveis.Codigo_Usuario)
        Dic_Campos.Add("DS_ESPECIE                        ", FormatarTexto(Ds_Especie_NFE))
        Dic_Campos.Add("DS_MARCA                          ", FormatarTexto(Ds_Marca_NFE))
        ' CONVERT style 112 yields an eight-character yyyymmdd string, so the ten-character
        ' substring keeps all of it and leaves out the time part.
        Dic_Campos.Add("DT_EMISSAO                        ", "SUBSTRING(Convert(VARCHAR, GETDATE(), 112), 1, 10)")
        Dic_Campos.Add("DT_LANCAMENTO                     ", "SUBSTRING(Convert(VARCHAR, GETDATE(), 112), 1, 10)")
        Dic_Campos.Add("DT_CADASTRO                       ", "GETDATE()")
        Dic_Campos.Add("DT_ATUALIZACAO                    ", "GETDATE()")
        Dic_Campos.Add("NR_IE_ST                          ", FormatarTexto(numeroInscricaoEstadualSubstitutoTributario))
        Dic_Campos.Add("NR_ORDEM_COMPRA                   ", FormatarTexto(codigoNotaFiscal))
        Dic_Campos.Add("CD_TRANSPORTADOR_REDESPACHO       ", Me.IsNumerico(codigoTransportadoraRedespacho))
        ' Accents are removed from the observation text, and " Pedido Balcão Nr" plus the order
        ' code is appended. For example, observation "Entrega rápida" and order 120 give "Entrega
        ' rapida Pedido Balcão Nr 120".
        Dic_Campos.Add("DS_OBS                            ", FormatarTexto($"{UtilitarioTexto.RemoverAcentos(txt_OBS.Text)} Pedido Balcão Nr {lbl_Cod.Text}"))
        Dic_Campos.Add("NR_IND_PRES                       ", codigoIndicadorPresenca)
        Dic_Campos.Add("NR_PESO_LIQUIDO                   ", Me.FormatarMoedaBrlToUsd(txt_NrPeso_Liquido.Text))
        Dic_Campos.Add("NR_PESO_BRUTO                     ", Me.FormatarMoedaBrlToUsd(txt_NrPeso_Bruto.Text))
        ' The subselect runs when the script executes, so the FCP ST value comes from the order
        ' row as saved in the database and not from the screen.
        Dic_Campos.Add("VL_FCP_ST                         ", $"(SELECT VL_FCP_ST FROM TBL_PEDIDOS WHERE CD_PEDIDO = {txt_Codigo.Text})")
        Dic_Campos.Add("CD_OBRA                           ", IsNumerico(txt_Obra.Text))

        ' The tax reform columns go into the same dictionary, so this call must come before the
        ' script is generated.
        Me.AdicionarCamposComunsReformaTributariaCabecalhoNota(Dic_Campos)

        Return Me.GerarScriptSqlInserirDados("DBO.TBL_NOTAS_EMITIDAS", Dic_Campos)
    End Function

    ''' <summary>
    ''' Returns naturezaOriginal unchanged unless the order type validates the tax grade and both
    ''' the client's state and the order type's document type are found. Otherwise it looks up
    ''' CD_CME_SAIDA in TBL_GRADE_TRIBUTARIA_ITENS by state, branch, document type and grade, then
    ''' falls back to the document type's CD_CME. If both lookups give 0, the result is 0 rather
    ''' than the original nature.
    ''' </summary>
    Public Function BuscarNaturezaGradeDocumento(naturezaOriginal As Integer, gradeMaterial As Integer)
        ' Val turns empty or non-numeric text into 0, so an unfilled order type or client field
        ' produces queries keyed on 0 instead of an exception.
        Dim X_Grade_Tributaria As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_VALIDAR_GRADE_TRIBUTARIA FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {CLng(Val(txt_Tipo_Pedido.Text))}", False, False)
        Dim codigoTipoDocumento As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_TIPO_DOCUMENTO FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {CLng(Val(txt_Tipo_Pedido.Text))}", 0, False)
        ' The client's state is reached through its city, so a client whose city is not in
        ' TBL_ENDERECO_CIDADES gives state 0 and skips the grade lookup.
        Dim codigoEstado As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT ENDER.CD_ESTADO FROM TBL_ENTIDADES E INNER JOIN TBL_ENDERECO_CIDADES ENDER ON E.CD_CIDADE = ENDER.CD_CIDADE WHERE E.CD_ENTIDADE = {CLng(Val(txt_Cliente.Text))}", 0, False)
        Dim codigoClassificacao As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CLASSIFICACAO FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {CLng(Val(txt_Cliente.Text))}", 0, False)
        Dim X_Controlar_Grade As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_GRADE_TRIBUTARIA FROM TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = {codigoClassificacao}", False, False)
        Dim codigoNatureza As Integer = naturezaOriginal

        ' Example: grade validation on, state 35, document type 4 and classification 0 take the
        ' first branch and match only grade rows whose classification is NULL.
        If X_Grade_Tributaria AndAlso codigoEstado > 0 AndAlso codigoTipoDocumento > 0 Then
            If codigoClassificacao = 0 Then
                codigoNatureza = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_ESTADO = {codigoEstado} AND CD_CLASSIFICACAO IS NULL AND CD_FILIAL = {Variaveis.Codigo_Filial} AND CD_TIPODOCUMENTO = {codigoTipoDocumento} AND CD_GRADE = {gradeMaterial}", 0, False)
            Else
                ' A classification whose X_GRADE_TRIBUTARIA is off is treated like no
                ' classification and uses the NULL-classification rows; only controlled
                ' classifications match their own rows.
                If X_Controlar_Grade Then
                    codigoNatureza = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_ESTADO = {codigoEstado} AND CD_CLASSIFICACAO = {codigoClassificacao} AND CD_FILIAL = {Variaveis.Codigo_Filial} AND CD_TIPODOCUMENTO = {codigoTipoDocumento} AND CD_GRADE = {gradeMaterial}", 0, False)
                Else
                    codigoNatureza = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_ESTADO = {codigoEstado} AND CD_CLASSIFICACAO IS NULL AND CD_FILIAL = {Variaveis.Codigo_Filial} AND CD_TIPODOCUMENTO = {codigoTipoDocumento} AND CD_GRADE = {gradeMaterial}", 0, False)
                End If
            End If

            ' Inside this block codigoTipoDocumento is already above 0, so in practice the
            ' fallback depends only on the grade lookup having found nothing.
            If codigoNatureza = 0 AndAlso codigoTipoDocumento > 0 Then
                codigoNatureza = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {codigoTipoDocumento}", 0, False)
            End If
        End If

        Return codigoNatureza
    End Function

    ''' <summary>
    ''' Renumbers CD_ITEM as 1, 2, 3… for the current user's rows in TMP_IMPORTAR_LANCAMENTOS. There
    ''' is no ORDER BY, so the numbering follows whatever order the rows are returned in.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()

            Dim Rst_Verbas As New Recordset
            Dim Ds_SQL As String

            With Rst_Verbas
                .ActiveConnection = CnBanco
                ' A client-side cursor is needed for RecordCount to give the real row count that
                ' the check below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Ds_SQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS" & _
                    " WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

            Rst_Verbas.Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic,
                            LockTypeEnum.adLockReadOnly)

            ' Codigo_Pesquisado is shared state, and this routine resets it to 0 before
            ' renumbering.
            Codigo_Pesquisado = 0
            Ds_SQL = ""

            If Rst_Verbas.RecordCount > 0 Then

                Rst_Verbas.MoveFirst()

                Dim Cont As Long = 1
                While Not Rst_Verbas.EOF
                    'Salvar Resultado' 
                    CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & Cont & " WHERE CD_ID = " & Rst_Verbas.Fields("CD_ID").Value)

                    Cont += 1
                    Rst_Verbas.MoveNext()
                End While
            End If

            Rst_Verbas.Close()
            Rst_Verbas = Nothing

            ' If an exception occurs, this line is skipped and the status bar keeps the "Aguarde"
            ' text.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported with the routine name; the recordset may be left open on this
            ' path.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a fixed series of gates before printing: minimum order value, saving the record,
    ''' credit, restrictions, then parcel generation for some layouts. Any failed gate ends the
    ''' routine without showing the print setup or a report.
    ''' </summary>
    Private Sub Relatorio(Cod_Relatorio As Long)

        Try

            If Not Verifica_Minimo_Pedido() Then
                Exit Sub
            End If

            ' A never-saved order is saved first. If the save still leaves no numeric code, for
            ' example after a validation failure, nothing is printed.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' The save prompt only appears for users with alter permission while the form is
                ' in edit mode, which is signalled by btn_Editar being disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            'Antes Limite de Crédito
            If Trim(lbl_UsuarioAutorizou_Credito.Text) = "" Then
                ' Credit checks run only if no user has already authorized credit on this order.
                ' When pending-issue display is on and the client has open receivables, the user
                ' is asked to authorize directly; otherwise the limit check in ValidarCredito
                ' decides.
                If X_Exibir_Pendecia_Financeira Then
                    If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True) Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Not Variaveis.X_Autorizou_Credito Then
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    Else
                        If Not ValidarCredito() Then
                            Exit Sub
                        End If
                    End If
                Else
                    If Not ValidarCredito() Then
                        Exit Sub
                    End If
                End If
            End If

            'Depois Limite de Crédito
            If X_Usa_Restricao Then
                frm_Chamou = Me.Name & "_Restricao"
                ' Get_Restricoes_Pedido returning True means the order has a restriction, so
                ' printing stops.
                If Get_Restricoes_Pedido(lbl_Cod.Text) Then
                    Exit Sub
                End If
            End If

            Select Case Cod_Relatorio
                Case 1, 5, 6  'Pedido, Modelo 2 e Modelo 3
                    ' For the order layouts 1, 5 and 6, parcels are generated automatically only
                    ' when the order has none yet, so existing parcels are never regenerated here.
                    If X_Gerar_Parcelas_Impressao Then
                        If Busca_Count("TBL_PEDIDOS_PARCELAS",
                                    "CD_PEDIDO = " & txt_Codigo.Text) =
                                        0 Then
                            GerarPagamentoAutomaticamente()
                        End If
                    End If
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(
                frm_Configuracoes_Impressao)

            ' Every layout filters on the order code except layout 7, which swaps in its own
            ' filter on the billing-items view that also excludes cancelled rows.
            Ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & lbl_Cod.Text

            Select Case Cod_Relatorio

                Case 1
                    ' The frm_Chamou suffix tells the opened report window which layout and
                    ' context called it.
                    frm_Chamou = Me.Name
                    Centra_Relatorio("rel_Pedido.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos")

                Case 2
                    frm_Chamou = Me.Name & "_Romaneio"
                    Centra_Relatorio("rel_Romaneio.lay", "DADOS DO ROMANEIO.", "Relatório de Romaneio")

                Case 3
                    frm_Chamou = Me.Name & "_PD_Interno"
                    Centra_Relatorio("rel_Pedido_Interno_Faturamento.lay", "DADOS FATURAMENTO.", "Relatório de Pedido Interno de Faturamento")

                Case 4
                    frm_Chamou = Me.Name & "_PD_Ordem_Producao"
                    Centra_Relatorio("rel_Pedido_Interno_Ordem_Producao.lay", "DADOS ORDEM PRODUÇÃO.", "Relatório Pedido Interno de Ordem de Produção")

                Case 5
                    frm_Chamou = Me.Name & "_Modelo2"
                    Centra_Relatorio("rel_Pedido_Mod2.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos")

                Case 6
                    frm_Chamou = Me.Name & "_Modelo3"
                    Centra_Relatorio("rel_Pedido_Mod3.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos")

                Case 7
                    Ds_Formula_Relatorio = "{SEL_PEDIDOS_ITENS_FATURAMENTO.CD_PEDIDO} = " & lbl_Cod.Text & " AND {SEL_PEDIDOS_ITENS_FATURAMENTO.X_CANCELADO} = FALSE"
                    frm_Chamou = Me.Name & "_Quantidades_Faturadas"
                    Centra_Relatorio("rel_Pedido_Quantidades_Faturadas.lay", "DADOS DAS QUANTIDADES FATURADAS.", "Relatório de Pedidos - Controle de Quantidades Faturadas")

                Case 8
                    frm_Chamou = Me.Name & "_Contrato_Venda"
                    Centra_Relatorio("rel_Pedido_Contrato_Venda.lay", "CONTRATO DE VENDA.", "Contrato de Venda")

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the credit limit check passes. On failure it returns False if the user
    ''' declines authorization, and otherwise returns the authorization form's result as read from
    ''' Variaveis.X_Autorizou_Credito after that form is shown.
    ''' </summary>
    Public Function ValidarCredito() As Boolean
        Dim OK = True
        If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PEDIDOS", OrigemPagamento.Pedido, lbl_Cod.Text) Then
            OK = False
            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                OK = Variaveis.X_Autorizou_Credito
            End If
        End If
        Return OK
    End Function

    ''' <summary>
    ''' Switches the form to edit mode through Controla_Botoes(3), but only after four checks: the
    ''' edit button is enabled, the status is not a finalizing one, the user has permission for the
    ''' current status, and the record is still within the allowed number of days for changes.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not btn_Editar.Enabled Then Exit Sub

            ' Clears any error marker left on the status field by an earlier attempt before the
            ' checks run again.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status) 'Limpa Erro'

            ' When the status field is not numeric, both status checks are skipped and only the
            ' days limit applies.
            If IsNumeric(txt_Status.Text) Then
                'Verifica se o Status é de Finalização"
                frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
                Application.DoEvents()
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name,
                                        "X_FINALIZACAO",
                                        "TBL_STATUS_GLOBAL",
                                        "CD_STATUS = " & txt_Status.Text) Then

                    MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.",
                           MsgBoxStyle.Exclamation,
                           My.Application.Info.Title)

                    Exit Sub
                Else
                    'Verifica Permissão Status'

                    If Not Get_Permissao_Status(txt_Status.Text) Then
                        MsgBox("Usuário sem Permissão para Alterar o Pedido com [ STATUS ] Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                End If
            End If

            'Verificar Quantidade Dias Alterar
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' A saved order is reloaded from the database through Localizar, which reads
    ''' Codigo_Pesquisado, so that field is set first. An unsaved one is cleared and the buttons
    ''' return to state 1.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a saved order only after confirmation, and only when no sales note and no production
    ''' order reference it. Child tables are cleared first and TBL_PEDIDOS last. For an unsaved
    ''' record it only asks whether to discard the entry, and both paths end by resetting the form.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' DefaultButton2 makes "No" the default choice, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Pedido : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                'Verifica se Existe alguma Nota de Saída Vincualada ao Pedido'

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Notas de Venda Vinculada."
                Application.DoEvents()

                Dim Ds_Lancamento_Nota As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                        Me.Name,
                                                                        "CD_LANCAMENTO",
                                                                        "TBL_NOTAS_FATURAMENTO",
                                                                            "CD_PEDIDO = " & lbl_Cod.Text)
                ' Busca_Campo_Tabela returns the linked sale's launch code, and any numeric result
                ' blocks the deletion.
                If IsNumeric(Ds_Lancamento_Nota) Then
                    MsgBox("Existe Nota Fiscal de Venda Vinculada ao Pedido Atual!" & vbNewLine & "Impossível Excluir." & _
                        vbNewLine & "Lançamento de Venda Vinculado: " & Ds_Lancamento_Nota, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Collects every linked production order number into one message; if it stays
                ' empty, no production order exists and deletion continues.
                Dim Ds_Lancamento_Producao As String = ""

                Dim Rst_Ds As New Recordset
                Dim Ds_SQL As String = ""

                With Rst_Ds
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Ds_SQL = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO" & _
                             " WHERE CD_PEDIDO = " & lbl_Cod.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Ds, Ds_SQL)

                    Ds_SQL = String.Empty

                    If .RecordCount > 0 Then

                        Ds_Lancamento_Producao = "Existe Ordem de Produção Vinculada ao Pedido Atual!" & vbNewLine & _
                                                 "Impossível Excluir." & vbNewLine & _
                                                 vbNewLine

                        While Not .EOF

                            Ds_Lancamento_Producao = Ds_Lancamento_Producao + _
                                "Ordem de Produção Número: " & .Fields("CD_ENTRADA").Value & vbNewLine

                            .MoveNext()
                        End While
                    End If

                    .Close()
                    Rst_Ds = Nothing
                End With

                If Trim(Ds_Lancamento_Producao) <> "" Then
                    MsgBox(Ds_Lancamento_Producao, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                Loading_Inicia(False)

                ' A linked customer event is kept and only has its order reference set to NULL.
                Dim codigoEvento As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_EVENTO FROM TBL_ENTIDADES_EVENTOS WHERE CD_PEDIDO = {txt_Codigo.Text}", 0, False)

                If codigoEvento > 0 Then
                    CnBanco.Execute($"UPDATE TBL_ENTIDADES_EVENTOS SET CD_PEDIDO = NULL WHERE CD_EVENTO = {codigoEvento}")
                End If

                Deleta_RegTabela("DBO.TBL_PEDIDO_BAIXADOS_MERCOS", "CD_PEDIDO_EMPRESARIAL", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDO_ITEM_API", "CD_PEDIDO", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "CD_PEDIDO", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", lbl_Cod.Text)

                ' Payment forms are keyed by CD_LANCAMENTO rather than CD_PEDIDO, which is why
                ' this uses Deleta_Dados with an explicit condition.
                Deleta_Dados("DBO.TBL_PEDIDOS_FORMAS_PAGAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS", "CD_PEDIDO", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_AGENDA_COMPROMISSOS", "CD_PEDIDO", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "CD_PEDIDO", lbl_Cod.Text)

                Deleta_RegTabela("DBO.TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", "CD_PEDIDO", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_PEDIDO", lbl_Cod.Text)
                Deleta_Dados("DBO.TBL_PEDIDOS_ITENS_VOLUMES", "(CD_PEDIDO = " & lbl_Cod.Text & ")")
                Deleta_Dados("DBO.TBL_PEDIDOS_ITENS_FATURAMENTO", "(CD_PEDIDO = " & lbl_Cod.Text & ")")
                ' The order header is removed last, after all tables keyed on the order code have
                ' been cleared.
                Deleta_Dados("DBO.TBL_PEDIDOS", "(CD_PEDIDO = " & lbl_Cod.Text & ")")

            Else

                ' A record without a numeric code was never saved, so there is nothing to delete;
                ' the user only confirms discarding the entry.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Novo(2) resets the form once the delete or discard has been confirmed.
            Novo(2)

            ' After the reset the delivery address panel is refreshed, passing 0 when no client
            ' code remains.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, IIf(txt_Cliente.Text = "", 0, txt_Cliente.Text))

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

End Class
