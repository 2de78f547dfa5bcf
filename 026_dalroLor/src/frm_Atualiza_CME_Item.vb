' Lets the user choose a CME code and writes that code and its description onto every item of the
' order or invoice open in the calling form. Shown copies the caller's name from
' Variaveis.frm_Nome into frm_Chamou_Tela, and validation, the search button and execution all
' branch on it. Load must run first, because it builds the repository and context that
' AtualizaCmeItem needs. Order items are updated with one SQL UPDATE per row. Invoice items go
' through AtualizaCmeItem, which works out an ICMS rate from the entity, the CME, the product and
' the tax grade, and records any failure in _itensNaoAtualizados.
Imports System.ComponentModel
Imports dalroLor.Validacoes
Imports Mivorio.Forms.ccFormatos
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Ninject

Public Class frm_Atualiza_CME_Item
    ''' <summary>
    ''' Created in Load. AtualizaCmeItem uses it to write the CME code, the description and the ICMS
    ''' rate of each invoice item.
    ''' </summary>
    Private _notaVendaRepositorio As NotaVendaRepositorio
    ''' <summary>
    ''' Resolved from the IoC kernel in Load. It is queried for Entidade, Cme, Material, Cidade and
    ''' GradeTributariaItem while the ICMS rate is worked out.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    ''' <summary>
    ''' Name of the calling form, captured in Shown. When it matches none of the three known names,
    ''' every Select Case on it falls through: no filter is added and no item is touched.
    ''' </summary>
    Dim frm_Chamou_Tela As String = ""
    ''' <summary>
    ''' Reset at the start of each execution and set by AtualizaCmeItem on any failure. It decides
    ''' between the warning and the success message.
    ''' </summary>
    Private _itensNaoAtualizados As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    '________________ Botões da Barra de Ferramentas
    Private Sub Carrega_Imagens()
        Try

            ' The images are picked by index from the main form's shared list, so these indexes
            ' must follow that list's order.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Atualiza_CME_Item_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clears the shared globals so the next form opened does not see this form as its
            ' caller.
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Atualiza_CME_Item_KeyDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Variaveis.Cd_Sair
                    ' The exit key closes the form only when Shift is not held.
                    If e.Shift = 0 Then

                        e.Handled = False
                        Me.Close()
                    End If
            End Select
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Atualiza_CME_Item_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13 'enter
                    ' Enter moves focus through Enter_Tab, like Tab. Esc closes the form outright.
                    Enter_Tab(Me, e)
                Case 27 'esc
                    Me.Close()
            End Select
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Atualiza_CME_Item_Load(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Codigo_Pesquisado = 0

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            _notaVendaRepositorio = New NotaVendaRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            ' If Load fails before these two lines, _contexto stays Nothing, and each invoice item
            ' then throws inside AtualizaCmeItem and is flagged as not updated.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Atualiza_CME_Item_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            'Verifica qual tela que chamou este fomrulário - 08/09/2015
            frm_Chamou_Tela = Variaveis.frm_Nome

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' The button sends the exit key rather than closing directly, so closing always goes
            ' through the KeyDown handler.
            Call SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_CME, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            Select Case e.KeyCode
                Case Variaveis.Cd_Campo_Pesq
                    ' The search key opens the CME lookup, the same as clicking the button.
                    btn_CME_Click(Sender, e)
            End Select
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress

        'Configura os campos para aceitar apenas números
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is skipped: no lookup runs and the error icon
            ' is left as it was.
            If txt_CME.Text = Variaveis.txt_DescCampo Then

            ElseIf IsNumeric(txt_CME.Text) Then
                'Pesquisa o Código das Variáveis Pesquisadasw
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()
                'Pesquisa cadastro da CME
                Dim RdoCliente As ADODB.Recordset
                Dim cmdCliente As String = ""

                ' CLng followed by an invariant ToString puts plain integer digits into the SQL.
                ' For example, "0012" becomes "12".
                Dim strSQL As String = "(CD_CME = " & CLng(txt_CME.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")"

                ' Callers from orders and billing invoices accept only CD_TRANSACAO 2 with
                ' X_FATURAMENTO 1. Other notes use transaction 1 for ENTRADA and 2 otherwise. Any
                ' other caller filters on the CME code alone.
                Select Case frm_Chamou_Tela
                    Case "frm_Pedidos_Itens", "frm_Notas_Faturamento_Itens"
                        strSQL &= " AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1)"
                    Case "frm_Outras_Notas_Itens"
                        'Verifica se é entrada ou saida -17/03/2015
                        If frm_Outras_Notas.lbl_Operacao.Text = "ENTRADA" Then
                            strSQL &= " AND (CD_TRANSACAO = 1)"
                        Else
                            strSQL &= " AND (CD_TRANSACAO = 2)"
                        End If
                End Select


                'Pesquisa cadastro da CME
                RdoCliente = New ADODB.Recordset
                cmdCliente = ""

                With RdoCliente
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    cmdCliente = "SELECT DS_CME FROM DBO.TBL_CME WHERE " & strSQL
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoCliente, cmdCliente)
                    cmdCliente = String.Empty
                    ' With no match, the error icon plus e.Cancel keep focus in the field. On a
                    ' match, the description fills lbl_CME, which execution later writes as
                    ' DS_CME, and the icon is cleared.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RdoCliente = Nothing

            Else
                ' Non-numeric text, including empty, clears the description and the icon.
                ' Execution then exits silently because its IsNumeric check fails.
                lbl_CME.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME.Click

        Try
            ' Publishes this form's name before the search opens, with the suffix _NFO when the
            ' caller is the other-notes item form. Any other caller leaves frm_Nome unchanged.
            Select Case frm_Chamou_Tela
                Case "frm_Pedidos_Itens", "frm_Notas_Faturamento_Itens"
                    Variaveis.frm_Nome = Me.Name
                Case "frm_Outras_Notas_Itens"
                    Variaveis.frm_Nome = Me.Name & "_NFO"
            End Select

            Call Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            'Verifica se Existe Algum Campo sem Validação
            If IsNumeric(Me.txt_CME.Text) = False Then
                ' A non-numeric code ends the method without any message.
                Exit Sub
            End If

            ' Any error icon still set on the form blocks the update and moves focus to the field
            ' in error.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm the
            ' update.
            If MsgBox("Confirma Atualizar Valores?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            'Cria Objeto.
            Dim RdoPedidos As New ADODB.Recordset
            Dim cmdPedidos As String

            cmdPedidos = ""
            ' Cleared before the loop so that only failures from this run produce the warning.
            _itensNaoAtualizados = False
            Select Case frm_Chamou_Tela
                Case "frm_Pedidos_Itens"

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Pedido."
                    Application.DoEvents()
                    ' 01/04/2015
                    '------------------------------------------------------------------------------------
                    With RdoPedidos
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' The order branch writes only CD_CME and DS_CME, with no ICMS rate and no
                        ' MD5 step. An error here reaches the outer Catch, which stops the loop
                        ' and leaves the flag False.
                        cmdPedidos = "SELECT CD_ID, CD_MATERIAL FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoPedidos, cmdPedidos)
                        cmdPedidos = String.Empty
                        If .RecordCount > 0 Then
                            Do While .EOF = False


                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Natureza Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                Application.DoEvents()

                                ' Replace doubles apostrophes so the description stays inside the
                                ' SQL literal. For example, D'AGUA is sent as D''AGUA.
                                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_CME = " & CLng(txt_CME.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ", DS_CME = '" & Replace(lbl_CME.Text, "'", "''") & "' WHERE CD_ID = " & RdoPedidos.Fields("CD_ID").Value)

                                .MoveNext()
                            Loop
                        End If
                        .Close()
                    End With
                    RdoPedidos = Nothing
                    '------------------------------------------------------------------------------------
                Case "frm_Notas_Faturamento_Itens"

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do NF Faturamento."
                    Application.DoEvents()
                    ' 01/04/2015
                    '------------------------------------------------------------------------------------
                    With RdoPedidos
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' Billing invoice items are selected by CD_LANCAMENTO, taken from the code
                        ' label on frm_Notas_Faturamento.
                        cmdPedidos = "SELECT CD_ID, CD_MATERIAL FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoPedidos, cmdPedidos)
                        cmdPedidos = String.Empty
                        If .RecordCount > 0 Then
                            Do While .EOF = False
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Natureza Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                Application.DoEvents()
                                ' AtualizaCmeItem catches its own errors. A failing item is
                                ' reported, the loop moves on to the next item, and a warning
                                ' replaces the success message at the end.
                                AtualizaCmeItem("TBL_NOTAS_FATURAMENTO_ITENS", txt_CME.Text, lbl_CME.Text, .Fields("CD_ID").Value, .Fields("CD_MATERIAL").Value)
                                .MoveNext()
                            Loop
                            ' GravarMD5 gets the same filter, for example "CD_LANCAMENTO = 57",
                            ' and the table name. It is called once after the loop, only when rows
                            ' were found, and also when some items were flagged.
                            GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_Notas_Faturamento.lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                        End If
                        .Close()
                    End With
                    RdoPedidos = Nothing
                    '------------------------------------------------------------------------------------
                Case "frm_Outras_Notas_Itens"

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da NF."
                    Application.DoEvents()
                    ' 01/04/2015
                    '------------------------------------------------------------------------------------
                    With RdoPedidos
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' Items of other notes are selected by CD_NOTA, taken from
                        ' frm_Outras_Notas.
                        cmdPedidos = "SELECT CD_ID, CD_MATERIAL FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoPedidos, cmdPedidos)
                        cmdPedidos = String.Empty
                        If .RecordCount > 0 Then
                            Do While .EOF = False


                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Natureza Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                Application.DoEvents()
                                AtualizaCmeItem("TBL_NOTAS_EMITIDAS_ITENS", txt_CME.Text, lbl_CME.Text, .Fields("CD_ID").Value, .Fields("CD_MATERIAL").Value)

                                .MoveNext()
                            Loop

                            ' Same post-loop call as the billing branch, with the CD_NOTA filter
                            ' and the emitted-items table.
                            GravarMD5(String.Format("CD_NOTA = {0}", frm_Outras_Notas.lbl_Cod.Text), "TBL_NOTAS_EMITIDAS_ITENS", "")
                        End If
                        .Close()
                    End With
                    RdoPedidos = Nothing
                    '------------------------------------------------------------------------------------
            End Select

            ' Any flagged item shows the warning and keeps the form open. Otherwise the success
            ' message is shown and the form closes, which also happens for an unknown caller that
            ' touched no rows.
            If _itensNaoAtualizados Then
                MsgBox("Existem Itens que não Foram Atualizados. Favor Verificar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            MsgBox("VALORES ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Me.Close()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The item and product codes arrive as field values converted to String. Every exception
    ''' inside sets the flag and is reported, so the caller's loop moves on to the next item. The
    ''' repository receives the CME code and the item id through CInt.
    ''' </summary>
    Private Sub AtualizaCmeItem(tabela As String, codigoCme As String, descricaoCme As String, codigo As String, codigoProduto As String)
        Try
            Dim entidadeNota = ObterEntidade()
            ' No entity means an unknown caller or no record for the client code. The item is
            ' flagged and the repository is not called.
            If entidadeNota Is Nothing Then
                _itensNaoAtualizados = True
                Exit Sub
            End If

            ' Any registration other than the literal "ISENTO" counts as an ICMS contributor,
            ' including an empty value.
            Dim contribuinteICMS = entidadeNota.InscricaoEstadual <> "ISENTO"

            ' The CME is read again by the text in txt_CME, which is the same text passed in as
            ' codigoCme.
            Dim cmeSelecionada = _contexto.BuscarTodosRegistros(Of Cme)(Function(x) x.CodigoCme = CType(txt_CME.Text, Double)).FirstOrDefault
            ' Nothing converted to Boolean is False. So when the CME is not found, ICMS is off,
            ' and the item is still written with rate 0.
            Dim icms As Boolean = If(cmeSelecionada Is Nothing, Nothing, DefinirIcms(cmeSelecionada, contribuinteICMS))

            Dim aliquotaIcms As Double = 0
            If icms Then
                aliquotaIcms = CalcularAliquotaIcms(entidadeNota, codigoProduto)
            End If

            ' When ICMS is off, aliquotaIcms stays 0 and that value is written.
            _notaVendaRepositorio.AtualizaCmeItemEntregaFutura(tabela, CInt(codigoCme), descricaoCme, CInt(codigo), aliquotaIcms)
        Catch ex As Exception
            _itensNaoAtualizados = True
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the client code from a text box on the calling form. Text that cannot convert to
    ''' Double throws, and AtualizaCmeItem flags that item. An order caller gets Nothing, but the
    ''' order branch never calls this function.
    ''' </summary>
    Private Function ObterEntidade() As Mivorio.Empresarial.BD.Tabelas.Entidade
        Select Case frm_Chamou_Tela
            Case "frm_Notas_Faturamento_Itens"
                Return _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = CType(frm_Notas_Faturamento.txt_Cliente.Text, Double)).FirstOrDefault
            Case "frm_Outras_Notas_Itens"
                Return _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = CType(frm_Outras_Notas.txt_Entidade.Text, Double)).FirstOrDefault
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Chooses the CME's ICMS flag for non-contributors or for contributors, according to the
    ''' entity's status.
    ''' </summary>
    Private Function DefinirIcms(cmeItem As Cme, contribuinteICMS As Boolean) As Boolean
        If contribuinteICMS = False Then
            Return cmeItem.BoolIcmsNaoContribuinte
        End If
        Return cmeItem.BoolIcmsContribuinte
    End Function

    Private Function CalcularAliquotaIcms(entidadeNota As Mivorio.Empresarial.BD.Tabelas.Entidade, codigoProduto As String) As Double
        Dim produto = _contexto.BuscarTodosRegistros(Of Material)(Function(x) x.Codigo = CType(codigoProduto, Double)).FirstOrDefault
        Dim cidadeEntidade = _contexto.BuscarTodosRegistros(Of Cidade)(Function(x) x.Codigo = entidadeNota.CodigoCidade).FirstOrDefault

        Dim aliquotaIcms As Double

        ' With no product, the comparison yields Nothing, which If treats as False. The Else
        ' branch then returns 0. A non-zero tax grade takes precedence over the product's own
        ' rate.
        If produto?.CodigoGradeTributaria <> 0 Then
            ' The grade row must match the product's grade, the current company and branch, the
            ' state of the entity's city, the entity's classification, and the chosen CME code as
            ' the outgoing nature.
            Dim itemGrade = _contexto.BuscarTodosRegistros(Of GradeTributariaItem)(Function(x) x.CodigoGrade = produto.CodigoGradeTributaria _
                                                                                        AndAlso x.CodigoEmpresa = Codigo_Empresa _
                                                                                        AndAlso x.CodigoFilial = Codigo_Filial _
                                                                                        AndAlso x.CodigoEstado = cidadeEntidade.CodigoEstado _
                                                                                        AndAlso x.CodigoClassificacao = entidadeNota.CodigoClassificacao _
                                                                                        AndAlso x.CodigoNaturezaSaida = CDbl(txt_CME.Text)).FirstOrDefault

            ' A missing grade row gives a rate of 0.
            aliquotaIcms = If(itemGrade?.AliquotaIcms, 0D)
        Else
            ' With no grade, the product's in-state ICMS rate is used.
            aliquotaIcms = If(produto IsNot Nothing, produto.AliquotaIcmsDentroUf, 0)
        End If

        Return aliquotaIcms
    End Function

    Private Function Get_Tabela_Preco(ByVal Cd_Tabela As Long, ByVal Cod_Produto As Long,
                                  ByVal Cod_FrPagto As Long, ByVal Cod_Carteira As Long) As String

        ' Starts as "0", so that value comes back when nothing is found or an error occurs before
        ' a price is set.
        Get_Tabela_Preco = "0"
        Try
            Dim RdoPedidos As New ADODB.Recordset
            Dim cmdPedidos As String = ""

            With RdoPedidos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'Verifica primeiro se a tabela de preço por forma de pagamento ou result carteira

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento [Produto - " & Cod_Produto & "]."
                Application.DoEvents()

                ' The first query matches price rows for the payment method or the carteira. When
                ' it returns rows, the first row's price is used only if it is above 0; a price of
                ' 0 does not trigger the second query. For example, a first-row price of 0 returns
                ' "0".
                cmdPedidos = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cd_Tabela & " AND CD_MATERIAL = " & Cod_Produto & " AND (CD_FORMA_PAGAMENTO = " & Cod_FrPagto & " OR CD_CARTEIRA = " & Cod_Carteira & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoPedidos, cmdPedidos)
                cmdPedidos = String.Empty

                If .RecordCount > 0 Then
                    If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                        Get_Tabela_Preco = .Fields("VL_UNITARIO").Value
                    End If
                Else

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto [Produto - " & Cod_Produto & "]."
                    Application.DoEvents()

                    ' The same Recordset object is reused for the second query, so it is closed
                    ' first if still open.
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then
                        .Close()
                    End If

                    'Como não encontrou - pesquisa se o produto tem tabela de preço - 14/07/2015
                    cmdPedidos = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cd_Tabela & " AND CD_MATERIAL = " & Cod_Produto & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoPedidos, cmdPedidos)

                    cmdPedidos = String.Empty

                    If .RecordCount > 0 Then
                        If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                            Get_Tabela_Preco = .Fields("VL_UNITARIO").Value
                        End If
                    End If

                End If

                .Close()

            End With

            RdoPedidos = Nothing

            ' The status bar is reset only on success. After an error it keeps the last search
            ' message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Returns whatever the function value held when the error occurred, either "0" or a
            ' price already found.
            Return Get_Tabela_Preco
        End Try
    End Function

End Class
