' Drives a form for requests to transfer stock between branches. It finds a request by its typed
' code, checks the requester name and the origin and destination branch codes against the branch
' table, and opens the branch lookup, the linked budget or note screens and the collector-file
' import. On load it builds the stock, batch, material and billing services. It binds the three
' form-level recordsets to the shared connection and reads purchase, system and user configuration
' flags into form fields, then calls Novo(0) last. Validating handlers flag fields through
' frm_Principal.ErrorProvider and set e.Cancel to keep focus on a bad branch code. Slow lookups
' first show a wait message in the main status bar and call DoEvents.
Imports ADODB
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes


Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Imports Mivorio.Empresarial.Design.UI.Ferramentas
Imports Mivorio.Empresarial.UI.Helpers
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Ninject

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Inserir Código"

    ''' <summary>
    ''' Looks up a request by the typed code within the current company, and only where the current
    ''' branch is either CD_FILIAL or CD_FILIAL_ORIGEM. A hit loads the request through
    ''' Codigo_Pesquisado and Localizar. A miss warns the user, clears the box and calls Novo(0).
    ''' This handler never sets e.Cancel, so focus always leaves the box.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Text equal to txt_DescCampo counts as nothing typed, so no search runs and the
            ' status bar is left as it is.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Empty or non-numeric text skips the search, and the handler only resets the status
            ' bar to "Pronto.".
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbPesquisa As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                Call Application.DoEvents()

                Dim Sql As String

                With TbPesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count,
                    ' which the test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Example: code 15, company 1 and branch 3 give "(CD_SOLICITACAO = 15) AND
                    ' (CD_EMPRESA = 1) AND (CD_FILIAL = 3 OR CD_FILIAL_ORIGEM = 3)". A transfer is
                    ' therefore found from either end.
                    Dim Cond As String = "(CD_SOLICITACAO = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & " OR CD_FILIAL_ORIGEM = " & Codigo_Filial & ")"

                    ' The salesperson and user-visibility fragments are appended right after the
                    ' closing parenthesis, so each must bring its own leading connector. Replace
                    ' renames CD_ENTIDADE to CD_CLIENTE so the salesperson fragment uses this
                    ' table's column.
                    If Codigo_Usuario_Vendedor > 0 Then
                        Cond = Cond & Replace(Verifica_Vendedores_Entidade, "CD_ENTIDADE", "CD_CLIENTE")
                    End If

                    If Codigo_Usuario <> 0 Then
                        Cond = Cond & ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()
                    End If

                    Sql = "SELECT CD_SOLICITACAO " &
                            "FROM DBO.TBL_COMPRAS_SOLICITACAO " &
                           "WHERE (" & Cond & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' Only the first row is read, and Localizar then loads the whole request
                        ' from Codigo_Pesquisado.
                        Codigo_Pesquisado = .Fields("CD_SOLICITACAO").Value

                        Call Localizar()
                    Else
                        ' The message tells the user that this box only searches, so an unknown
                        ' code cannot be used to create a request with that number.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If txt_Codigo.Enabled Then Call txt_Codigo.Focus()

                        txt_Codigo.Text = ""

                        ' Novo(0) is also the last step of form load, so a failed search leaves
                        ' the form as it is right after opening.
                        Call Novo(0)
                    End If

                    ' TbPesquisa is local to this handler, so it is closed here on both the found
                    ' and not-found paths.
                    Call .Close()

                    TbPesquisa = Nothing
                End With
            End If

            ' An exception jumps straight to the Catch, so this reset is skipped and the wait
            ' message can stay on the status bar.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes"

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing works by simulating the configured print key, so the form's own key
            ' handling for Cd_Imprimir does the work. If Busca_Descricao_Tecla returns "F5",
            ' SendKeys receives "{F5}".
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Requisitante"

    Private Sub txt_Requisitante_GotFocus(sender As Object, e As EventArgs) Handles txt_Requisitante.GotFocus
        Call ComFocus(Me, txt_Requisitante, "Nome do Requisitante.", 0)
    End Sub

    Private Sub txt_Requisitante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Requisitante.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Requisitante_LostFocus(sender As Object, e As EventArgs) Handles txt_Requisitante.LostFocus
        Call SemFocus(Me, txt_Requisitante, 1)
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only name shows the required-field icon, and any other text clears it.
    ''' e.Cancel is never set, so the icon is the only signal and focus still moves on.
    ''' </summary>
    Private Sub txt_Requisitante_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Requisitante.Validating
        Try
            If txt_Requisitante.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Requisitante.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Requisitante, "Nome do Requisitante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Requisitante, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Filial Origem"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial Origem.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same branch lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Numeros works on character codes, so the key is converted to its Int32 code and the
        ' returned code is turned back into a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The steps run in order. ValidarAlterarFilialOrigem can veto the change first, then the code
    ''' is looked up in the company's branches, then origin and destination are checked to differ.
    ''' Any failure sets e.Cancel.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        If Not txt_Filial.Text.Equals(txt_DescCampo) Then

            ' This check sits outside the Try, so an exception from it is not handled here. When
            ' it fails, this handler shows no message of its own.
            If Not ValidarAlterarFilialOrigem() Then
                e.Cancel = True

                Exit Sub
            End If

            Try
                Dim Resp As String = ""

                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial Origem."
                    Call Application.DoEvents()

                    ' An unknown code leaves the label empty, because a WinForms Text set to
                    ' Nothing reads back as an empty string. The empty test below relies on that.
                    Me.lbl_Filial.Text = retornarValorConsulta(Of String)($"SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {txt_Filial.Text} AND CD_EMPRESA = {Codigo_Empresa}", Nothing, False)

                    If Me.lbl_Filial.Text.Equals("") Then
                        Resp = "Nenhuma Filial Encontrada com este Código"
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                        ' The error icon is cleared before the comparison, so a clash between the
                        ' two branches is signalled only by what
                        ' ValidarFilialOrigemDestinoDiferentes does, plus the cancelled focus
                        ' change.
                        e.Cancel = Not ValidarFilialOrigemDestinoDiferentes(txt_Filial)
                    End If
                Else
                    Resp = "Código da Filial Origem é Obrigatório."
                End If

                ' Resp holds at most one message. A non-empty value means the code is missing,
                ' non-numeric or unknown, and then the label is blanked and focus stays in the
                ' box.
                If Not Resp.Equals("") Then
                    Me.lbl_Filial.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, Resp, ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                End If
            Catch ex As Exception
                Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the code before opening the lookup, so the origin/destination check runs only when the
    ''' lookup changed it. frm_Nome holds the plain form name here, while the destination button
    ''' adds a suffix. The comparison finds a new code only if the lookup has written it by the time
    ''' Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Dim FilialAtual As String = Me.txt_Filial.Text

        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        ' The result is ignored here, so unlike Validating a clash picked through the lookup does
        ' not hold focus.
        If Not txt_Filial.Text.Equals(FilialAtual) Then Call ValidarFilialOrigemDestinoDiferentes(txt_Filial)
    End Sub

#End Region

#Region "Filial Destino"

    Private Sub txt_Filial_Destino_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial_Destino.GotFocus
        ComFocus(Me, txt_Filial_Destino, "Código da Filial Destino.", 1)
    End Sub

    Private Sub txt_Filial_Destino_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial_Destino.LostFocus
        SemFocus(Me, txt_Filial_Destino, 1)
    End Sub

    Private Sub txt_Filial_Destino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial_Destino.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Destino_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial_Destino.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Destino_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the origin handler, but with no ValidarAlterarFilialOrigem gate before the
    ''' lookup.
    ''' </summary>
    Private Sub txt_Filial_Destino_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial_Destino.Validating

        If Not txt_Filial_Destino.Text.Equals(txt_DescCampo) Then
            Try
                Dim Resp As String = ""

                If IsNumeric(txt_Filial_Destino.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial Destino."
                    Call Application.DoEvents()

                    Me.lbl_Filial_Destino.Text = retornarValorConsulta(Of String)($"SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {txt_Filial_Destino.Text} AND CD_EMPRESA = {Codigo_Empresa}", Nothing, False)

                    If Me.lbl_Filial_Destino.Text.Equals("") Then
                        Resp = "Nenhuma Filial Encontrada com este Código"
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial_Destino, "", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = Not ValidarFilialOrigemDestinoDiferentes(txt_Filial_Destino)
                    End If
                Else
                    Resp = "Código da Filial Destino é Obrigatório."
                End If

                If Not Resp.Equals("") Then
                    Me.lbl_Filial_Destino.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial_Destino, Resp, ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                End If
            Catch ex As Exception
                Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
            End Try
        End If
    End Sub

    Private Sub btn_Filial_Destino_Click(sender As Object, e As EventArgs) Handles btn_Filial_Destino.Click
        Dim FilialAtual As String = Me.txt_Filial_Destino.Text

        ' The "_Destino" suffix is the only difference from the origin button's frm_Nome before
        ' the shared frm_PesqFilial lookup opens.
        frm_Nome = $"{Me.Name}_Destino"

        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        If Not txt_Filial_Destino.Text.Equals(FilialAtual) Then Call ValidarFilialOrigemDestinoDiferentes(txt_Filial_Destino)
    End Sub

#End Region

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Call Finaliza_Solicitacao()
    End Sub

    Private Sub btn_CancelaOP_Click(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
        Call Cancela_Solicitacao()
    End Sub

    ''' <summary>
    ''' Order matters. Permissions and form, branch and company settings load first, then the
    ''' services and recordsets are set up, then configuration flags are read, and Novo(0) runs last
    ''' so the blank form sees them all. A missing configuration column throws into the Catch and
    ''' skips everything after it, Novo(0) included.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()

            Call Carrega_Configuracoes_Empresa()

            Call Cria_TxtFoco(Me)

            ' One BancoContexto from the IoC kernel is passed to the batch, stock and material
            ' services, so they share a single context.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

            ' Company, branch and user codes are fixed into these services as constructor
            ' arguments at load time.
            _loteServico = New Mivorio.Empresarial.Negocios.Estoque.LoteServico(_contexto, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.Sistema)

            _estoqueServico = New Mivorio.Empresarial.Negocios.Estoque.EstoqueServico(_contexto, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, Codigo_Usuario, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.Sistema)

            _materialRepositorio = New Mivorio.Empresarial.Repositorio.Estoque.Cadastros.BuscaMaterialServico(_contexto)

            _repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()

            _faturamentoRepositorio = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

            ' The three form-level recordsets get the shared connection and a client cursor here,
            ' before any other handler opens them.
            With TbSolicitacao
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbSolicitacaoItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim ds As New DataSet

            ds = Funcoes.Get_Configuracoes_Compras()

            ' The flags are stored as text through ToString. When a query returns no table or no
            ' row, the field keeps its earlier value.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    X_Valida_Estoque = ds.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_SOLICITACAO").ToString

                    X_Exibir_Produto_Uso_Consumo = ds.Tables(0).Rows(0)("X_EXIBIR_PRODUTO_USO_CONSUMO_SOLICITACAO_TRANSFERENCIA").ToString
                End If
            End If

            Dim ds_PadraoSistema As New DataSet

            ds_PadraoSistema = Funcoes.Get_Configuracoes_Padrao_Sistema()

            If ds_PadraoSistema.Tables.Count > 0 Then
                If ds_PadraoSistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = ds_PadraoSistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Dim ds_Config_Usuario As New DataSet

            ds_Config_Usuario = Funcoes.Get_Configuracoes_Usuario()

            If ds_Config_Usuario.Tables.Count > 0 Then
                If ds_Config_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Conferencia = ds_Config_Usuario.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS").ToString
                End If
            End If

            ' Tells the rest of the form whether the company works with batch control, read once
            ' per load.
            EmpresaUtilizaControleLote = retornarValorConsulta(Of Boolean)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False)

            Call Alinha_Header()

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lbl_Orcamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbl_Orcamento.LinkClicked
        Try
            ' Needs a loaded request, shown by a numeric lbl_Cod, and a numeric CD_ORCAMENTO in
            ' the current TbSolicitacao row.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If IsNumeric(TbSolicitacao.Fields("CD_ORCAMENTO").Value) Then
                ' frm_Nome, frm_Chamou and Codigo_Pesquisado must be set before the child screen
                ' opens, since they are the only values passed to it here.
                frm_Nome = "CHAMOU_CADASTRO"
                frm_Chamou = Me.Name

                Codigo_Pesquisado = TbSolicitacao.Fields("CD_ORCAMENTO").Value

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Orçamento Padrão."
                Call Application.DoEvents()

                Dim NRTelaPadrao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_TELA_ORCAMENTO_ABRIR", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                ' NR_TELA_ORCAMENTO_ABRIR chooses the screen. "0" opens frm_Orcamentos and "1"
                ' opens frm_Orcamentos_Balcao. Another number such as "2" opens nothing, and an
                ' empty or non-numeric value falls back to frm_Orcamentos.
                If IsNumeric(NRTelaPadrao) Then
                    Select Case NRTelaPadrao
                        Case 0 'Orçamento com Produtos e Serviço
                            Call CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)

                            Exit Select

                        Case 1 'Orçamento de Balcão
                            Call CentraMDIFilho(frm_Principal, frm_Orcamentos_Balcao, 1)

                            Exit Select
                    End Select
                Else
                    Call CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the budget link but for the linked note. It passes CD_NOTA through
    ''' Codigo_Pesquisado and always opens frm_Outras_Notas.
    ''' </summary>
    Private Sub lbl_Outras_NF_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbl_Outras_NF.LinkClicked
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If IsNumeric(TbSolicitacao.Fields("CD_NOTA").Value) Then
                frm_Nome = "CHAMOU_CADASTRO"
                frm_Chamou = Me.Name

                Codigo_Pesquisado = TbSolicitacao.Fields("CD_NOTA").Value

                Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Importar do Coletor de Dados"

    Private Sub btn_ExemploLayout_Coletor_Click(sender As Object, e As EventArgs) Handles btn_ExemploLayout_Coletor.Click
        ' Describes the collector file that Importar_Produtos_Coletor reads: a barcode of up to 13
        ' digits and a quantity with up to 7 decimals, with the fields separated by a comma.
        MsgBox("Layout Importação do [COLETOR DE DADOS]" & vbNewLine & vbNewLine &
               "1º Campo: Código de Barras do Produto (Máximo de Treze [ 13 ] Dígitos)." & vbNewLine &
               "2º Campo: Quantidade Contagem (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine & vbNewLine &
               "Os Campos Devem Ser Separados por Vírgula [ , ].", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' Makes sure the request has a saved code before importing. A new request is saved first, and
    ''' the import stops if that still gives no code. For an existing request, a user with alter
    ''' permission is offered a save when btn_Editar is disabled. Declining continues the import
    ''' without saving.
    ''' </summary>
    Private Sub btn_LocalizarArquivo_Coletor_Click(sender As Object, e As EventArgs) Handles btn_LocalizarArquivo_Coletor.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)

                            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                        End If
                    End If
                End If
            End If

            ' The dialog starts in the application folder, and its "*.txt*" filter matches any
            ' extension beginning with txt.
            Dim Arquivo As New OpenFileDialog With {
                .Title = "Selecione o Arquivo",
                .InitialDirectory = My.Application.Info.DirectoryPath,
                .Filter = "Arquivo Coletor (*.txt*) |*.txt*"
            }

            ' The import runs only when the user confirms a file. Cancelling the dialog does
            ' nothing more, though any save done above stays.
            If Arquivo.ShowDialog = Windows.Forms.DialogResult.OK Then Call Importar_Produtos_Coletor(Arquivo.FileName)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
