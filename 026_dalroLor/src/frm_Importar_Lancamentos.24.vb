' Supports the lancamentos import form with lookups and checks on the shared ADO connection
' CnBanco, keyed by Codigo_Empresa, Codigo_Filial and Codigo_Usuario. Get_Estoque writes current
' stock into the user's rows of the TMP_IMPORTAR_LANCAMENTOS work table, and grouping runs only
' for the two import sources that allow it. The lot, document type and obra boxes each follow the
' same cycle: focus handlers, a key that opens a search form, and a Validating step that checks
' the typed code in the database and shows its description. Carregar_Configuracao_Janela and
' Salvar_Configuracao_Janela share the Configuracao_Modulo list and the Ds_Arquivo_Configuracao
' file, with one saved entry per frm_Importar value. Get_Forma_Pagamento_Vinculada_Carteira checks
' whether a payment method is allowed for a carteira.
Imports System.ComponentModel
Imports ADODB
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO
Imports nMivorio.TabOrder
Imports System.Linq
Imports System.Reflection
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region " Configuração Grid "

#End Region

    ''' <summary>
    ''' Fills NR_ESTOQUE_ATUAL for every work-table row of the current user with the kardex stock of
    ''' the same material in the current company and branch, using one set-based UPDATE rather than
    ''' a loop per row.
    ''' </summary>
    Private Sub Get_Estoque()
        Try

            Dim Cd_Filtro As String = ""

            Call Loading_Inicia(False)

            st_Pesquisa.Text = "Aguarde... Pesquisando Quantidades em Estoque."
            Application.DoEvents()

            ' With Codigo_Empresa = 1 and Codigo_Filial = 2 the filter reads "(...CD_EMPRESA = 1)
            ' AND (...CD_FILIAL = 2) AND (...CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL)",
            ' and the last term ties the subquery to each row being updated.
            Cd_Filtro += String.Format("(SEL_CONSULTA_ESTOQUE_KARDEX.CD_EMPRESA = {0}) " &
                                       "AND (SEL_CONSULTA_ESTOQUE_KARDEX.CD_FILIAL =  {1}) " &
                                       "AND (SEL_CONSULTA_ESTOQUE_KARDEX.CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL) ", Codigo_Empresa, Codigo_Filial) 'SE FOR FORA DO INICIO A BUSCA NÃO USA INDEX E DEMORA ALGUMAS HORAS PARA TERMINAR...

            st_Pesquisa.Text = "Aguarde... Gerando Quantidades em Estoque."
            Application.DoEvents()

            ' The subquery is correlated, so the SUM is computed per work-table row. When a
            ' material has no kardex rows, SUM gives NULL, so NR_ESTOQUE_ATUAL becomes NULL rather
            ' than 0.
            CnBanco.Execute(String.Format("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET NR_ESTOQUE_ATUAL = (SELECT SUM(NR_ESTOQUE) FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WITH (NOLOCK) WHERE {0})  WHERE CD_USUARIO =  {1}", Cd_Filtro, Codigo_Usuario))

            Call Loading_Fim(False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Agrupar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Agrupar_Produtos.Click
        Try
            ' Grouping is refused when the import is set to partial, before the source form is
            ' even checked.
            If cmb_Importar_Parcial.Text = "Sim" Then
                MsgBox("Não é Possível Agrupar Produtos para Importação [PARCIAL].", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Importar holds the name of the form that opened this import. Only faturamento
            ' notes and outras notas support grouping, and both share the same Agrupa_Produtos
            ' routine.
            Select Case frm_Importar

                Case "frm_Notas_Faturamento"

                    Call Agrupa_Produtos()

                Case "frm_Outras_Notas"

                    Call Agrupa_Produtos()

                Case Else

                    MsgBox("FUNÇÃO NÃO DISPONÍVEL PARA O TIPO DE IMPORTAÇÃO ATUAL!", vbExclamation, My.Application.Info.Title)

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " txt_Lote "

    Private Sub txt_Lote_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' The key stored in Cd_Campo_Pesq opens the lot search form, just as clicking the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Lote_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code, so this box's input is filtered through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed lot code and shows its description. Setting e.Cancel keeps focus in the
    ''' box until a code that exists is typed.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            'Não Localizar
            If txt_Lote.Text = txt_DescCampo Then Exit Sub

            'Testando se é um Número
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Rc_Cadastro As New ADODB.Recordset
                Dim Cmd As String

                With Rc_Cadastro
                    .ActiveConnection = CnBanco

                    'CONTAR REGISTROS
                    .CursorLocation = 3
                    Cmd = "SELECT DS_LOTE FROM DBO.TBL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rc_Cadastro, Cmd)

                    'LIMPANDO VARIÁVEIS DE TRABALHO
                    Cmd = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling validation keeps focus in the box while the error icon stays
                        ' visible.
                        e.Cancel = True
                    Else
                        'MOSTRANDO NA TELA O CÓDIGO PESQUISADO
                        lbl_Lote.Text = .Fields("DS_LOTE").Value

                        'LIMPANDO MENSAGEM #ERRO# DO PROVIDER
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                ' The recordset is closed before its reference is dropped, so each validation
                ' opens a fresh one.
                Rc_Cadastro = Nothing

            Else
                lbl_Lote.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(sender As System.Object, e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' frm_Nome tells the shared search form which form to send the chosen lot back to.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLotes, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " txt_TipoDoc "

    Private Sub txt_TipoDoc_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_TipoDoc.GotFocus
        Call ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub

    Private Sub txt_TipoDoc_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_TipoDoc.LostFocus
        Call SemFocus(Me, txt_TipoDoc, 1)
    End Sub

    Private Sub txt_TipoDoc_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_TipoDoc_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TipoDoc_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup cycle as the lot box. The difference is that the query is narrowed by company,
    ''' active status and, for known document kinds, by operation.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            'Não Localizar
            If txt_TipoDoc.Text = txt_DescCampo Then Exit Sub

            'Testando se é um Número
            If IsNumeric(txt_TipoDoc.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim Rc_Cadastro As New ADODB.Recordset
                Dim Cmd As String = ""
                ' Example: code 5, company 1 and "PEDIDOS" in cmb_Tipo give "CD_TIPODOCUMENTO = 5
                ' AND CD_EMPRESA = 1 AND X_ATIVO = 1 AND CD_OPERACAO = 2".
                Dim Cmb_Filtro As String = "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                ' Purchase-type documents accept only operation 1 and sales-type documents only
                ' operation 2. Any other cmb_Tipo text adds no operation filter, so document types
                ' of every operation match.
                Select Case cmb_Tipo.Text

                    Case "COTAÇÃO", "NOTAS DE COMPRA", "ORDEM DE COMPRA"

                        Cmb_Filtro += " AND CD_OPERACAO = 1"

                    Case "ORÇAMENTOS", "PEDIDOS", "REQUISIÇÕES", "ORDEM DE SERVIÇO", "NOTAS DE VENDA"

                        Cmb_Filtro += " AND CD_OPERACAO = 2"

                End Select

                With Rc_Cadastro
                    .ActiveConnection = CnBanco

                    'CONTAR REGISTROS
                    .CursorLocation = 3
                    Cmd = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO, CD_OPERACAO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE " & Cmb_Filtro


                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rc_Cadastro, Cmd)

                    'LIMPANDO VARIÁVEIS DE TRABALHO
                    Cmd = String.Empty

                    If .RecordCount = 0 Then
                        'CRIANDO MENSAGEM #ERRO# DO PROVIDER QUE NENHUM REGISTRO FOI ENCONTRADO
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        'MOSTRANDO NA TELA O CÓDIGO PESQUISADO
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value

                        'LIMPANDO MENSAGEM #ERRO# DO PROVIDER
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rc_Cadastro = Nothing

            Else
                ' Unlike the lot box, empty or non-numeric text shows a required-field error, but
                ' e.Cancel is not set, so focus can still leave the box.
                lbl_TipoDoc.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TipoDoc_Click(sender As System.Object, e As System.EventArgs) Handles btn_TipoDoc.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Obra"

    Private Sub txt_Obra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the lot box, except that the recordset is opened directly so a deadlock can
    ''' be retried.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            'Não Localizar
            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim Cmd As String
                Dim Rc_Cadastro As New ADODB.Recordset

                With Rc_Cadastro
                    .ActiveConnection = CnBanco

                    .CursorLocation = 3
                    Cmd = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

' The label is the retry target. When Get_DeadLock returns True for the failed open, control jumps
' back here and runs the same query again.
TrataDeadLock:
                    Try
                        .Open(Cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Catch ex As Exception
                        ' If Get_DeadLock returns False, the error is not raised here. The
                        ' recordset then stays closed, and the RecordCount read below throws into
                        ' the outer Catch.
                        If Get_DeadLock(MethodBase.GetCurrentMethod.Name, Me.Name, (ex.Message & vbNewLine & _
                                                                                    "Comando: " & Cmd)) Then
                            GoTo TrataDeadLock
                        End If
                    End Try

                    Cmd = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields("DS_OBRA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rc_Cadastro = Nothing

            Else
                lbl_Obra.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As System.Object, e As System.EventArgs) Handles btn_Obra.Click
        Try
            ' The "_Obras" suffix sets this request apart from others that use the generic
            ' frm_PesqPadrao. The lot and document-type buttons pass the plain form name.
            frm_Nome = Me.Name & "_Obras"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Salvar_Configuracao_Click(sender As Object, e As EventArgs) Handles btn_Salvar_Configuracao.Click
        Call Salvar_Configuracao_Janela()
    End Sub

    ''' <summary>
    ''' Restores the fields saved for the current frm_Importar. It also replaces Configuracao_Modulo
    ''' with the file's list, which Salvar_Configuracao_Janela later edits and writes back.
    ''' </summary>
    Private Sub Carregar_Configuracao_Janela()
        Try

            If System.IO.File.Exists(Ds_Arquivo_Configuracao) Then

                ' The empty list passed in gives the deserializer its target type. If the file is
                ' missing, Configuracao_Modulo is not touched and the fields keep their current
                ' values.
                Configuracao_Modulo = Objeto.Deserializar_Objeto_Arquivo(Ds_Arquivo_Configuracao, New List(Of Configuracao_Importar_Lancamentos))

                ' Only entries saved for the same import source apply. If several match, only the
                ' first is used.
                Dim Conf As List(Of Configuracao_Importar_Lancamentos) = (From Lista In Configuracao_Modulo Where Lista.Formulario = frm_Importar).ToList

                ' When no entry matches, nothing is changed, and the form opens with whatever
                ' defaults it already has.
                If Conf.Count > 0 Then

                    cmb_Tipo.SelectedIndex = Conf.Item(0).OpcaoImportar

                    frm_Importar = Conf.Item(0).Formulario
                    cmb_Tipo.SelectedIndex = Conf.Item(0).OpcaoImportar
                    txt_Cliente.Text = Conf.Item(0).Entidade
                    ' The partial-import choice is stored as a combo index, not text, so the order
                    ' of cmb_Importar_Parcial items must stay the same between save and load.
                    cmb_Importar_Parcial.SelectedIndex = Conf.Item(0).ImportarParcialmente
                    txt_TipoDoc.Text = Conf.Item(0).TipoDocumento
                    txt_Carteira.Text = Conf.Item(0).Carteira
                    txt_FrPagto.Text = Conf.Item(0).FormaPagamento
                    txt_Transportador.Text = Conf.Item(0).Transportador
                    txt_Transportador_Redespacho.Text = Conf.Item(0).TransportadorRedespacho
                    txt_Vendedor.Text = Conf.Item(0).Vendedor
                    X_Vendedor_Tela.Checked = Conf.Item(0).UltilizarVendedorLancamentoOrigem
                    txt_Vendedor_Indicador_Venda.Text = Conf.Item(0).VendedorIndicador
                    txt_Frete.Text = Conf.Item(0).Frete
                    txt_Moeda.Text = Conf.Item(0).Moeda
                    txt_CME.Text = Conf.Item(0).NaturezaProdutos
                    X_Natureza_Produto.Checked = Conf.Item(0).UltilizarNaturezaProduto
                    txt_CME_Servico.Text = Conf.Item(0).NaturezaServicos
                    X_Natureza_Servico.Checked = Conf.Item(0).UltilizarNaturezaServicos
                    txt_Lote.Text = Conf.Item(0).Lote
                    txt_Obra.Text = Conf.Item(0).Obra
                    txt_OBS.Text = Conf.Item(0).Observacoes

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Saves the current field values as the single entry for frm_Importar and writes the whole
    ''' Configuracao_Modulo list to the file, keeping the entries of other import sources.
    ''' </summary>
    Private Sub Salvar_Configuracao_Janela()
        Try

            ' The old entry is removed only when the file exists, because only then was
            ' Configuracao_Modulo filled from it by Carregar_Configuracao_Janela.
            If System.IO.File.Exists(Ds_Arquivo_Configuracao) Then

                Dim Conf As IEnumerable(Of Configuracao_Importar_Lancamentos) = From Lista In Configuracao_Modulo Where Lista.Formulario = frm_Importar
                If Conf.Count > 0 Then
                    ' Removing the first match before adding keeps one entry per form. Saving
                    ' twice for the same source replaces the entry instead of adding a second one.
                    Configuracao_Modulo.Remove(Conf(0))
                End If

            End If

            Configuracao_Modulo.Add(New Configuracao_Importar_Lancamentos With {
                                    .Formulario = frm_Importar,
                                    .OpcaoImportar = cmb_Tipo.SelectedIndex,
                                    .Entidade = txt_Cliente.Text,
                                    .ImportarParcialmente = cmb_Importar_Parcial.SelectedIndex,
                                    .TipoDocumento = txt_TipoDoc.Text,
                                    .Carteira = txt_Carteira.Text,
                                    .FormaPagamento = txt_FrPagto.Text,
                                    .Transportador = txt_Transportador.Text,
                                    .TransportadorRedespacho = txt_Transportador_Redespacho.Text,
                                    .Vendedor = txt_Vendedor.Text,
                                    .UltilizarVendedorLancamentoOrigem = X_Vendedor_Tela.Checked,
                                    .VendedorIndicador = txt_Vendedor_Indicador_Venda.Text,
                                    .Frete = txt_Frete.Text,
                                    .Moeda = txt_Moeda.Text,
                                    .NaturezaProdutos = txt_CME.Text,
                                    .UltilizarNaturezaProduto = X_Natureza_Produto.Checked,
                                    .NaturezaServicos = txt_CME_Servico.Text,
                                    .UltilizarNaturezaServicos = X_Natureza_Servico.Checked,
                                    .Lote = txt_Lote.Text,
                                    .Obra = txt_Obra.Text,
                                    .Observacoes = txt_OBS.Text
                                    })

            ' The file is rewritten with the full list, so entries for other frm_Importar values
            ' are kept.
            Objeto.Serializar_Objeto_Arquivo(Configuracao_Modulo, Ds_Arquivo_Configuracao)

            MsgBox("CONFIGURAÇÃO SALVA COM SUCESSO!", vbInformation, My.Application.Info.Title)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' CRIADO PARA VALIDAR SE A FORMA DE PAGAMENTO É UTILIZADA E SE A MESMA ESTÁ VINCULADA A CARTEIRA
    ''' </summary>
    Private Function Get_Forma_Pagamento_Vinculada_Carteira(Cod_Carteira As String, Cod_Forma_Pagamento As String) As Boolean
        ' The result defaults to True. It becomes False only when the carteira has linked payment
        ' methods and the given one is not among them.
        Dim Lc_Retorno As Boolean = True

        ' If either code is not numeric, no query can be built, so the pair is accepted as
        ' allowed.
        If Not IsNumeric(Cod_Carteira) Or Not IsNumeric(Cod_Forma_Pagamento) Then Return True

        Try
            Dim rc As New ADODB.Recordset
            Dim Cmd As String = String.Empty

            With rc
                .ActiveConnection = CnBanco

                .CursorLocation = 3

                ' State 1 means the recordset is open. It is closed here so the same object can be
                ' opened for the next query.
                If .State = 1 Then .Close()

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Se Utiliza Formas de Pagamento Vinculadas à Carteira."
                Application.DoEvents()

                ' The first query only counts the links. A carteira with no linked methods accepts
                ' any payment method.
                Cmd = "SELECT COUNT(*) AS QTD FROM TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE CD_CARTEIRA = " & Cod_Carteira

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, "", 0, rc, Cmd)

                'SE UTILIZAR FORMAS VINCULADAS DEVE VER SE A FORMA DE PAGAMENTO INFORMADA É UMA DELAS
                If CInt(.Fields("QTD").Value) > 0 Then
                    ' The count recordset must be closed before the same object is reused for the
                    ' membership query.
                    If .State = 1 Then .Close()

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Vinculada à Carteira."
                    Application.DoEvents()

                    Cmd = "SELECT CD_FORMA_PAGAMENTO FROM dbo.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE CD_CARTEIRA = " & Cod_Carteira & " AND CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, "", 0, rc, Cmd)

                    If .RecordCount <= 0 Then
                        Lc_Retorno = False
                    End If

                End If

                ' Closes whichever query is still open, the count or the membership check.
                .Close()
            End With

            rc = Nothing

        Catch ex As Exception
            ' If a query fails, the error is reported and the function returns the value
            ' Lc_Retorno had reached, which is True unless the membership check had already set it
            ' to False.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

        Return Lc_Retorno

    End Function

End Class
