' A Windows Forms screen that builds a delivery load from pending deliveries. The user fills
' filters, and Pesquisar lists deliveries from SEL_ENTREGAS that still have items available for
' load in dgv_Pesquisa. Ticking a delivery pulls its items from SEL_ENTREGA_ITENS into
' dgv_Pesquisa_Itens, where the quantity to deliver can be edited and capped. The add and remove
' buttons move rows between that grid and the load grid, dgv_Carga, matching rows on launch code,
' item, material and origin. Finalising copies the load rows into a new closing form. On close,
' the parent delivery-control form reruns its own search.
Imports System.Windows.Forms.DataGridViewComboBoxCell
Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios

Public Class frm_ControleEntregaMontagemCarga
    ''' <summary>
    ''' Recordset handed to Get_Permissao_Usuario on Load together with this form; nothing else in
    ''' this class reads it.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Set to "Entrega Pendente" at every BuscarItensVenda call.
    ''' </summary>
    Dim statusEntrega As String = ""
    ''' <summary>
    ''' Back reference to the delivery-control form. FormClosing reruns its search when its grid has
    ''' rows. It starts as a fresh instance here, so the caller must assign the real form for that
    ''' refresh to reach it.
    ''' </summary>
    Public frmControleEntrega As New frm_ControleEntrega

#Region "NOVAS ROTINAS"
  
    ''' <summary>
    ''' Takes the button icons from the main form's shared ImageList by fixed position. If a
    ''' position is missing, the exception stops the sequence, so the buttons assigned after it keep
    ''' no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

            'Carga
            btnAdicionarTodos.Image = frm_Principal.img_Menus.Images(179)
            btnAdicionarSelecionados.Image = frm_Principal.img_Menus.Images(177)
            btnRemoverTodos.Image = frm_Principal.img_Menus.Images(180)
            btnRemoverSelecionados.Image = frm_Principal.img_Menus.Images(178)

            btnFinalizaCarga.Image = frm_Principal.img_Menus.Images(20)

        Catch Erro As Exception
            ' Handlers wrapped in Try report the message, the current method name and the form
            ' name to Trata_Erros and do not rethrow, so the event simply ends after the report.
            Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Columns come from the designer, and rows are filled with positional Rows.Add calls.
            ' The value order in every Rows.Add in this form must therefore match the column order
            ' of the target grid.
            dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Pesquisa_Itens.AutoGenerateColumns = False

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Hands the closing form to Libera_Form.
            Libera_Form(Me)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shortcuts compare against the configured key codes Cd_Pesquisar, Cd_InfoTab and
            ' Cd_Sair, and only fire with Shift up. The search shortcut calls Pesquisar directly,
            ' skipping the filter and error-icon check that the search button applies.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' First list: the tables shown in the information window. Second list: the views
                ' that this form's queries read.
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO, TBL_PDV, TBL_NOTAS_FATURAMENTO_ITENS, TBL_PDV_ITENS, TBL_ENTREGAS, TBL_ENTREGA_ITENS", "SEL_ENTREGA_ITENS, SEL_ENTREGAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Close()
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Passes every key press on the form to Enter_Tab. This works together with the
            ' TabOrderManager created at Load.
            Enter_Tab(Me, e)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Simulates the configured help key through SendKeys, with Busca_Descricao_Tecla
            ' supplying the key name placed inside braces. The button thus follows the same
            ' keyboard path as the user's key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the information key, which the KeyDown handler turns into the
            ' Informacao_Tabelas call.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key, which the KeyDown handler answers by closing the form.
            ' FormClosing then runs as usual.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters. Permissions and menu tips come first, then images, saved configuration,
    ''' focus helpers and the grid setup. Only then are the default dates set and focus placed on
    ''' the launch field.
    ''' </summary>
    Private Sub frm_Comissao_Manutencao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Define a ordem de seleção dos campos ao se utilizar o ENTER
        Dim CtlMgr = New nMivorio.TabOrder.TabOrderManager(Me)
        '------------------------------------------------------------

        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            Alinha_Header()
            ' Assigning Now.Date to Text converts it with the current culture's short date format.
            ' This puts today in both date fields, so the first search is limited to today unless
            ' the user edits them.
            txt_Data_Inicial.Text = Now.Date
            txt_Data_Final.Text = Now.Date
            txt_Lancamento.Focus()

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Clears any earlier icon before the new check, so a previously wrong code that has
            ' been corrected leaves no stale error.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
            Application.DoEvents()

            ' Codes are separated by ";", and each numeric part is looked up in the current
            ' company's branches. Empty text splits into one empty part, which is not numeric, so
            ' the label is cleared and no error is raised.
            Dim Filial() As String = txt_Filial.Text.Split(";")
            For Each Codigo_Classe As String In Filial
                If IsNumeric(Codigo_Classe) Then
                    Application.DoEvents()
                    Dim TbFilial As New Recordset
                    With TbFilial
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' The code is inserted into the SQL as typed. IsNumeric has only confirmed
                    ' that it parses as a number.
                    Dim SQL As String = String.Format("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", Codigo_Classe, Codigo_Empresa)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbFilial, SQL)
                    SQL = String.Empty
                    ' A code that is not found raises the error icon and cancels validation, so
                    ' focus stays in the field. Later codes in the loop are still looked up.
                    If TbFilial.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    ElseIf Filial.Count > 1 Then
                        lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                        If Not e.Cancel Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' A single valid code shows the branch description in the label.
                        lbl_Filial.Text = TbFilial.Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    TbFilial.Close()
                    TbFilial = Nothing
                Else
                    ' A non-numeric part clears the label. Any error icon raised by an earlier
                    ' part in the same loop remains.
                    lbl_Filial.Text = ""
                End If
            Next
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome and txt_DescCampo are shared variables set before the lookup form opens.
            ' The lookup form also receives this instance through frmControleEntregaMontagemCarga.
            frm_Nome = Me.Name
            Dim frm As New frm_PesqFilial
            frm.frmControleEntregaMontagemCarga = Me
            txt_DescCampo = txt_Filial.Text
            Centra_Pesquisa(frm, "frm_Filial", False, False)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the configured search key in the field opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by the character whose code NumerosP returns for it.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Click(sender, e)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Same character filter as the numeric fields, but through Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando série."
            Application.DoEvents()

            ' Same split-and-check pattern as the branch field, against the note series table.
            ' Unlike the branch lookup, the query is not limited by company.
            Dim Filial() As String = txt_Serie.Text.Split(";")
            For Each Codigo_Classe As String In Filial
                If IsNumeric(Codigo_Classe) Then
                    Application.DoEvents()
                    Dim TbFiliaSerie As New Recordset
                    With TbFiliaSerie
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim SQL As String = String.Format("SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {0}", Codigo_Classe)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbFiliaSerie, SQL)
                    SQL = String.Empty
                    ' An unknown series cancels validation and keeps focus. The multiple-code and
                    ' single-code branches mirror the branch field, including the rule that a
                    ' raised error is not cleared by a later valid code.
                    If TbFiliaSerie.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Nenhuma Série com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    ElseIf Filial.Count > 1 Then
                        lbl_Serie.Text = "SELEÇÃO MULTIPLA"
                        If Not e.Cancel Then Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Serie.Text = TbFiliaSerie.Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    TbFiliaSerie.Close()
                    TbFiliaSerie = Nothing
                Else
                    lbl_Serie.Text = ""
                End If
            Next
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Serie.Click
        Try
            frm_Nome = Me.Name
            Dim frm As New frm_PesqFilial_Serie_NF
            frm.frmControleEntregaMontagemCarga = Me
            txt_DescCampo = txt_Serie.Text
            Centra_Pesquisa(frm, "frm_Filial_Serie_NF", False, False)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub tx_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cliente_Click(sender, e)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub tx_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Passes the character with True to Letras and keeps the first character of the result.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    Private Sub tx_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
            Application.DoEvents()

            ' Same pattern for clients. The view is filtered to rows flagged as client and active,
            ' so an inactive client code is reported as not found.
            Dim Cliente() As String = txt_Cliente.Text.Split(";")
            For Each Codigo_Classe As String In Cliente
                If IsNumeric(Codigo_Classe) Then
                    Application.DoEvents()
                    Dim TbClientes As New Recordset
                    With TbClientes
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim SQL As String = "SELECT DS_ENTIDADE FROM DBO.SEL_CLIENTES WHERE (X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & Codigo_Classe & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbClientes, SQL)
                    SQL = String.Empty
                    If TbClientes.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    ElseIf Cliente.Count > 1 Then
                        lbl_Cliente.Text = "SELEÇÃO MULTIPLA"
                        If Not e.Cancel Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Cliente.Text = TbClientes.Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    TbClientes.Close()
                    TbClientes = Nothing
                Else
                    lbl_Cliente.Text = ""
                End If
            Next
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Dim frm As New frm_PesqEntidades
            frm.frmControleEntregaMontagemCarga = Me
            ' Opens the entity lookup under the key "frm_Clientes" and passes this form as the
            ' back reference. Unlike branch and series, txt_DescCampo is not set here.
            Centra_Pesquisa(frm, "frm_Clientes", False, False)
            ' Queues a TAB so that focus moves on once the lookup call returns.
            SendKeys.Send("{TAB}")

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Data_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Data_Inicial.KeyPress
        ' Both date fields use the Numeros character filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Data_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Data_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Data_Inicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Data_Inicial.Validating
        Try
            ' A blank date is accepted. A non-blank date must pass Format_Data, otherwise
            ' validation is cancelled and focus stays in the field.
            If Trim(txt_Data_Inicial.Text) <> "" Then
                If Not Format_Data(txt_Data_Inicial, txt_Data_Inicial.Text) Then e.Cancel = True : Exit Sub
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Data_Final_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Data_Final.Validating
        Try
            If Trim(txt_Data_Final.Text) <> "" Then
                If Not Format_Data(txt_Data_Final, txt_Data_Final.Text) Then e.Cancel = True : Exit Sub
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento_Inicial.KeyPress, txt_Lancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Documento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' True as soon as one TextBox placed directly in Panel1, with AccessibleDescription "isFiltro"
    ''' and non-empty text, is found. Controls inside nested containers of Panel1 are not visited,
    ''' and ctrl is late-bound Object. A panel with no such text boxes gives False.
    ''' </summary>
    Private Function ValidarCamposFiltroBusca() As Boolean
        For Each ctrl In Me.Panel1.Controls
            If TypeOf ctrl Is TextBox AndAlso ctrl.Text <> "" AndAlso ctrl.AccessibleDescription = "isFiltro" Then Return True
        Next
        Return False
    End Function

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Pesquisar runs only when at least one filter has text and Verifica_ErrorProvider
            ' reports nothing for this form. Either failing condition shows the same message.
            If ValidarCamposFiltroBusca() AndAlso Not Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Pesquisar()
            Else
                Mensagem_Padrao("Por gentileza utilize ao menos um dos filtros para prosseguir com sua pesquisa.", 1)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Public so other code can trigger a refresh. It clears all three grids first, so an
    ''' unfinished load in dgv_Carga is discarded on every search.
    ''' </summary>
    Public Sub Pesquisar()
        Try
            Me.dgv_Pesquisa.Rows.Clear()
            Me.dgv_Pesquisa_Itens.Rows.Clear()
            Me.dgv_Carga.Rows.Clear()

            Application.DoEvents()
            Loading_Inicia(False)

            'Atribui os filtros da pesquisa
            ''--------------------------------------------------------------------------------------------
            Dim Str_Filtro As String = ""
            ' The always-true base predicate lets every later filter start with AND.
            Str_Filtro = " SEL_ENTREGAS.CD_LANCAMENTO > 0 "
            ' When the flag that blocks other sellers' notes is on and the user is linked to a
            ' seller, only that seller's deliveries are listed.
            If X_Bloquear_Visualizar_NF_Outros_Vendedores AndAlso Codigo_Usuario_Vendedor > 0 Then
                Str_Filtro &= " AND SEL_ENTREGAS.CD_VENDEDOR = " & CStr(Codigo_Usuario_Vendedor) & ""
            End If
            ' For a logged-in user, the repository tells whether they are administrator.
            ' Administrators see every branch, other users only Codigo_Filial. With Codigo_Usuario
            ' at 0 there is no branch restriction from this block.
            If Codigo_Usuario <> 0 Then
                Dim usuarioRepositorio As IUsuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                Dim usuario = usuarioRepositorio.ObterUsuario(Integer.Parse(CStr(Codigo_Usuario)))
                ' The interpolated If yields either an empty string or the branch clause, so
                ' Str_Filtro gains only a space for administrators.
                Str_Filtro &= $" {If(usuario.Administrador, "", $"AND SEL_ENTREGAS.CD_FILIAL = {Codigo_Filial}")}"
            End If
            If Me.txt_Cliente.Text <> "" Then
                ' A list of codes becomes an IN list, as in the delivery control search.
                Str_Filtro &= " AND SEL_ENTREGAS.CD_CLIENTE IN (" & frm_ControleEntrega.ListaCodigos(txt_Cliente.Text) & ")"
            End If
            ' When both typed dates are valid, the range runs from 00:00:00 on the first day to
            ' 23:59:59 on the last. Dates are written as yyyy-MM-dd for CONVERT style 102, so the
            ' same day typed in both fields covers that whole day.
            If IsDate(Me.txt_Data_Inicial.Text) And IsDate(Me.txt_Data_Final.Text) Then
                Str_Filtro &= " AND SEL_ENTREGAS.DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_Data_Inicial.Text), "yyyy-MM-dd") + " 00:00:00" & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_Data_Final.Text), "yyyy-MM-dd") + " 23:59:59" & "', 102)"
            ElseIf IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                Str_Filtro &= " AND SEL_ENTREGAS.DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") + " 23:59:59" & "', 102)"
            End If
            ' Applied only when both document numbers are numeric. CDec followed by invariant
            ' formatting writes a dot as the decimal separator whatever the user's culture.
            If IsNumeric(Me.txt_Documento_Inicial.Text) And IsNumeric(Me.txt_Documento_Final.Text) Then
                Str_Filtro &= " AND SEL_ENTREGAS.NR_DOCUMENTO  BETWEEN " & CDec(txt_Documento_Inicial.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND " & CDec(txt_Documento_Final.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ""
            End If
            If IsNumeric(Me.txt_Lancamento.Text) Then
                ' The launch code goes into the SQL as typed, with KeyPress limiting input through
                ' Numeros.
                Str_Filtro &= " AND SEL_ENTREGAS.CD_LANCAMENTO = " & txt_Lancamento.Text & " "
            End If
            ' Codes separated by ";" or "," become an IN list, so "1;2;5" becomes IN( 1,2,5).
            Dim filiais As String = frm_ControleEntrega.ListaCodigos(txt_Filial.Text)
            ' Both branches append the same IN clause built from filiais. A single code and a
            ' separated list end up identical apart from spacing.
            If IsNumeric(txt_Filial.Text) Then
                Str_Filtro &= " AND SEL_ENTREGAS.CD_FILIAL IN( " & filiais & ")"
            ElseIf txt_Filial.Text <> "" Then
                Str_Filtro &= " AND SEL_ENTREGAS.CD_FILIAL IN ( " & filiais & ")"
            End If
            ' The series filter is added only when the whole text is numeric, so a ";" list in
            ' txt_Serie adds no series clause here.
            If IsNumeric(Me.txt_Serie.Text) Then
                Str_Filtro &= " AND SEL_ENTREGAS.CD_SERIE_NF IN ( " & txt_Serie.Text & ")"
            End If
            ' Index 1 limits the search to sales and index 2 to PDV. Index 0 or no selection (-1)
            ' leaves origin open.
            If Me.cmbOrigem.SelectedIndex = 1 Then
                Str_Filtro &= " AND SEL_ENTREGAS.DS_ORIGEM = 'Venda'"
            ElseIf Me.cmbOrigem.SelectedIndex = 2 Then
                Str_Filtro &= " AND SEL_ENTREGAS.DS_ORIGEM = 'PDV'"
            End If
            ''--------------------------------------------------------------------------------------------

            'Executa a pesquisa
            ''--------------------------------------------------------------------------------------------
            Dim TbPesquisa As New Recordset
            With TbPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            'Mensagem de Status
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            ' The join repeats a delivery once for each item with quantity available for load, and
            ' DISTINCT folds those repeats into one row. Only deliveries with at least one such
            ' item are returned, newest document first.
            Dim Sql_Texto As String = "SELECT DISTINCT SEL_ENTREGAS.* FROM SEL_ENTREGAS JOIN SEL_ENTREGA_ITENS ON SEL_ENTREGAS.CD_LANCAMENTO = SEL_ENTREGA_ITENS .CD_LANCAMENTO
                            WHERE " & Str_Filtro & " AND  SEL_ENTREGA_ITENS.NR_QUANTIDADE_DISPONIVEL_CARGA > 0   ORDER BY NR_DOCUMENTO DESC"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbPesquisa, Sql_Texto)

            If TbPesquisa.RecordCount > 0 Then
                While Not TbPesquisa.EOF
                    ' A second count per delivery also requires a positive sold quantity and the
                    ' same origin, so a delivery whose available items all belong to the other
                    ' origin is skipped.
                    If Busca_Count($"SEL_ENTREGA_ITENS",
                        $"CD_LANCAMENTO = {TbPesquisa.Fields("CD_LANCAMENTO").Value} AND NR_QUANTIDADE > 0 AND NR_QUANTIDADE_DISPONIVEL_CARGA > 0 AND DS_ORIGEM = '{TbPesquisa.Fields("DS_ORIGEM").Value}'") > 0 Then
                        ' The client name and address each cost one extra lookup per listed
                        ' delivery. The eight values follow dgv_Pesquisa's column order.
                        dgv_Pesquisa.Rows.Add(TbPesquisa.Fields("CD_LANCAMENTO").Value, TbPesquisa.Fields("NR_DOCUMENTO").Value,
                           TbPesquisa.Fields("DT_EMISSAO").Value, Busca_Campo_Tabela("", Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & TbPesquisa.Fields("CD_CLIENTE").Value, "", ""),
                           TbPesquisa.Fields("DS_OBS").Value, Busca_Campo_Tabela("", Me.Name, "DS_ENDERECO", "TBL_ENTIDADES", "CD_ENTIDADE = " & TbPesquisa.Fields("CD_CLIENTE").Value, "", ""), TbPesquisa.Fields("CD_CLIENTE").Value, TbPesquisa.Fields("DS_ORIGEM").Value)
                    End If

                    TbPesquisa.MoveNext()
                End While
            End If

            ' Loading_Fim appears in both the normal path and the Catch, so the loading window
            ' closes even when the query or a lookup fails.
            TbPesquisa.Close()
            TbPesquisa = Nothing
            ''--------------------------------------------------------------------------------------------
            'Fecha Janela de Loading
            Loading_Fim(False)
            Str_Filtro = String.Empty
            Sql_Texto = String.Empty

            'Mensagem de Status
            st_Pesquisa.Text = "Pronto."
        Catch EX As Exception
            Loading_Fim(False)
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_FiltroData_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_FiltroData.SelectedIndexChanged
        ' Indexes 0 and 1 empty both dates, which makes Pesquisar fall back to the status-bar
        ' period. Any other choice puts today in dd/MM/yyyy in both fields.
        If Me.cmb_FiltroData.SelectedIndex = 0 Or Me.cmb_FiltroData.SelectedIndex = 1 Then
            Me.txt_Data_Inicial.Text = String.Empty
            Me.txt_Data_Final.Text = String.Empty
        Else
            Me.txt_Data_Inicial.Text = Now.Date.ToString("dd/MM/yyyy")
            Me.txt_Data_Final.Text = Now.Date.ToString("dd/MM/yyyy")
        End If
    End Sub

    ''' <summary>
    ''' Reads one delivery's items by launch code and origin. With adicionar set, qualifying items
    ''' go into the items grid. With carga set, they go straight into the load using
    ''' NR_QUANTIDADE_RESTANTE and a 0 column. Every call in this form passes carga and limparGrid
    ''' as False.
    ''' </summary>
    Private Sub BuscarItensVenda(ByVal cdLancamento As Integer, ByVal nrDocumento As String, adicionar As Boolean, origem As String, Optional carga As Boolean = False, Optional limparGrid As Boolean = False)
        Try
            If limparGrid Then
                dgv_Pesquisa_Itens.Rows.Clear()
            End If
            Loading_Inicia(False)
            Dim TbPesquisa As New Recordset
            With TbPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            'Mensagem de Status
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Dim Sql_Texto As String = "SELECT DISTINCT * FROM SEL_ENTREGA_ITENS 
                            WHERE CD_LANCAMENTO = (" & cdLancamento & ") AND DS_ORIGEM =  '" & Replace(origem, "'", "''") & "' ORDER BY CD_ITEM"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbPesquisa, Sql_Texto)
            statusEntrega = "Entrega Pendente"
            If TbPesquisa.RecordCount > 0 Then
                While Not TbPesquisa.EOF

                    If adicionar Then
                        ' An item is listed only if it has a positive sold quantity and a positive
                        ' quantity available for load. Items fully delivered or already committed
                        ' elsewhere stay out.
                        If TbPesquisa.Fields("NR_QUANTIDADE").Value > 0 AndAlso CDec(TbPesquisa.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value) > 0 Then

                            ' The eleventh value, colNR_QUANTIDADE_RESTANTE, is sold minus
                            ' delivered minus in transit. For example, 10 sold, 3 delivered and 2
                            ' in transit seed 5 as the editable quantity to deliver, which
                            ' CellValidating later caps at the available-for-load value.
                            dgv_Pesquisa_Itens.Rows.Add(cdLancamento, nrDocumento, TbPesquisa.Fields("CD_MATERIAL").Value, TbPesquisa.Fields("CD_CODBARRA").Value, TbPesquisa.Fields("DT_EMISSAO").Value, TbPesquisa.Fields("DS_MATERIAL").Value, TbPesquisa.Fields("DS_UNIDADE").Value, TbPesquisa.Fields("DS_OBS_ITEM").Value, TbPesquisa.Fields("NR_QUANTIDADE").Value, TbPesquisa.Fields("NR_QUANTIDADE_ENTREGUE").Value, CDec(TbPesquisa.Fields("NR_QUANTIDADE").Value - TbPesquisa.Fields("NR_QUANTIDADE_ENTREGUE").Value - TbPesquisa.Fields("NR_QUANTIDADE_TRANSITO").Value), TbPesquisa.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value, TbPesquisa.Fields("CD_ITEM").Value, TbPesquisa.Fields("NR_QUANTIDADE_TRANSITO").Value, origem)
                        End If
                    End If
                    If carga Then
                        If CDec(TbPesquisa.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value) > 0 AndAlso TbPesquisa.Fields("NR_QUANTIDADE").Value > 0 Then
                            dgv_Carga.Rows.Add(cdLancamento, nrDocumento, TbPesquisa.Fields("CD_MATERIAL").Value, TbPesquisa.Fields("CD_CODBARRA").Value, TbPesquisa.Fields("DS_MATERIAL").Value, TbPesquisa.Fields("DS_UNIDADE").Value, TbPesquisa.Fields("DS_OBS_ITEM").Value, TbPesquisa.Fields("NR_QUANTIDADE_RESTANTE").Value, TbPesquisa.Fields("CD_ITEM").Value, 0, TbPesquisa.Fields("NR_QUANTIDADE_TRANSITO").Value)
                        End If
                    End If

                    TbPesquisa.MoveNext()
                End While
            End If
            TbPesquisa.Close()
            TbPesquisa = Nothing
            ''--------------------------------------------------------------------------------------------
            'Fecha Janela de Loading
            Loading_Fim(False)

            Dim Str_Filtro As String = String.Empty
            Sql_Texto = String.Empty

            'Mensagem de Status
            st_Pesquisa.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' Takes every item of the unticked document out of both the items grid and the load. Rows are
    ''' matched on launch code, material and origin.
    ''' </summary>
    Private Sub RemoverItensVenda(ByVal cdLancamento As Integer, origem As String)
        Try

            Loading_Inicia(False)
            Dim TbPesquisa As New Recordset
            With TbPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            'Mensagem de Status
            st_Pesquisa.Text = "Aguarde... Removendo Dados."
            Application.DoEvents()
            Dim Sql_Texto As String = "SELECT DISTINCT * FROM SEL_ENTREGA_ITENS 
                            WHERE CD_LANCAMENTO = (" & cdLancamento & ")   AND DS_ORIGEM =  '" & Replace(origem, "'", "''") & "' ORDER BY CD_ITEM"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbPesquisa, Sql_Texto)
            If TbPesquisa.RecordCount > 0 Then
                While Not TbPesquisa.EOF
                    ' Both grids are walked from the last row down, so removing row i does not
                    ' shift the rows still to be visited. Each database item triggers a full pass
                    ' over both grids.
                    For i As Integer = dgv_Pesquisa_Itens.Rows.Count - 1 To 0 Step -1
                        ' The comparisons use late-bound = on Object cell values, and And
                        ' evaluates all three terms before the row is removed.
                        If dgv_Pesquisa_Itens.Rows(i).Cells("colCD_LANCAMENTO_ITEM").Value = cdLancamento And TbPesquisa.Fields("CD_MATERIAL").Value = dgv_Pesquisa_Itens.Rows(i).Cells("colCD_MATERIAL").Value And dgv_Pesquisa_Itens.Rows(i).Cells("colOrigem").Value = origem Then
                            dgv_Pesquisa_Itens.Rows.Remove(dgv_Pesquisa_Itens.Rows(i))
                        End If
                    Next

                    For i As Integer = dgv_Carga.Rows.Count - 1 To 0 Step -1
                        If dgv_Carga.Rows(i).Cells("colCD_LANCAMENTOCARGA").Value = cdLancamento And TbPesquisa.Fields("CD_MATERIAL").Value = dgv_Carga.Rows(i).Cells("colCD_MATERIALCARGA").Value And dgv_Carga.Rows(i).Cells("colOrigemCarga").Value = origem Then
                            dgv_Carga.Rows.Remove(dgv_Carga.Rows(i))
                        End If
                    Next
                    TbPesquisa.MoveNext()
                End While
            End If
            TbPesquisa.Close()
            TbPesquisa = Nothing
            ''--------------------------------------------------------------------------------------------
            'Fecha Janela de Loading
            Loading_Fim(False)

            Dim Str_Filtro As String = String.Empty
            Sql_Texto = String.Empty

            'Mensagem de Status
            st_Pesquisa.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the status cell of each delivery row by its text, with black text. An unrecognised
    ''' status keeps its current background.
    ''' </summary>
    Private Sub ColorirGrid()
        'colorira les nomes
        For Each row As DataGridViewRow In Me.dgv_Pesquisa.Rows()

            If Not row.IsNewRow Then
                With row.Cells
                    Dim itemEntrega = .Item("colSTATUS_ENTREGA")
                    itemEntrega.Style.ForeColor = Color.Black

                    If itemEntrega.Value = "Entrega Pendente" Then

                        itemEntrega.Style.BackColor = Color.White

                    ElseIf itemEntrega.Value = "Entrega Parcial" Then
                        itemEntrega.Style.BackColor = Color.Yellow
                    ElseIf itemEntrega.Value = "Entrega Finalizada" Then
                        itemEntrega.Style.BackColor = Color.LightGreen
                    ElseIf itemEntrega.Value = "Entrega em Trânsito" Then
                        itemEntrega.Style.BackColor = Color.LightBlue
                    End If
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same coloring for item rows, plus "Enviado para Carga". DoEvents at the end lets the grid
    ''' repaint at once.
    ''' </summary>
    Private Sub ColorirGridItens()
        'colorira les nomes
        For Each row As DataGridViewRow In Me.dgv_Pesquisa_Itens.Rows()

            If Not row.IsNewRow Then


                With row.Cells
                    Dim itemEntrega = .Item("colSTATUS_ENTREGA_ITEM")
                    itemEntrega.Style.ForeColor = Color.Black

                    If itemEntrega.Value = "Entrega Pendente" Then

                        itemEntrega.Style.BackColor = Color.White

                    ElseIf itemEntrega.Value = "Entrega Parcial" Then
                        itemEntrega.Style.BackColor = Color.Yellow
                    ElseIf itemEntrega.Value = "Entrega Finalizada" Then
                        itemEntrega.Style.BackColor = Color.LightGreen
                    ElseIf itemEntrega.Value = "Entrega em Trânsito" Then
                        itemEntrega.Style.BackColor = Color.LightBlue
                    ElseIf itemEntrega.Value = "Enviado para Carga" Then
                        itemEntrega.Style.BackColor = Color.LightSkyBlue
                    End If
                End With
            End If
        Next

        Application.DoEvents()
    End Sub

    Private Sub dgv_Pesquisa_Itens_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgv_Pesquisa_Itens.CellValidating
        ' The current row's error text is cleared whenever its stored quantity is already numeric,
        ' before the edited column is checked.
        If IsNumeric(Me.dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").Value) Then
            Me.dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").ErrorText = ""
        End If
        ' Checks only edits to the quantity-to-deliver column, and works on CurrentRow, which is
        ' the row being edited when a user types in the cell.
        If Me.dgv_Pesquisa_Itens.Columns(e.ColumnIndex).Name = "colNR_QUANTIDADE_RESTANTE" Then
            ' An empty or non-numeric entry sets the error text and reverts the edit through
            ' CancelEdit. EndEdit then leaves edit mode with the previous value.
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) = True Then
                Me.dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").ErrorText = "Informe a quantidade!"
                Me.dgv_Pesquisa_Itens.CancelEdit()
                Me.dgv_Pesquisa_Itens.EndEdit()
            ElseIf IsNumeric(e.FormattedValue) = False Then
                dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").ErrorText = "A quantidade deve ser numérica!"
                Me.dgv_Pesquisa_Itens.CancelEdit()
                Me.dgv_Pesquisa_Itens.EndEdit()
            ElseIf e.FormattedValue > CDec(Me.dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_DISPONIVEL_CARGA").Value) Then
                Me.dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").ErrorText = "A quantidade entregue não pode ser maior que a quantidade disponível para carga!"
                Me.dgv_Pesquisa_Itens.CancelEdit()
                Exit Sub
            End If
            If IsNumeric(e.FormattedValue) Then
                ' A valid entry is stored back as text with four decimals in the current culture,
                ' so 3 becomes 3,0000 under a comma-decimal culture. Later CDec calls read that
                ' text back.
                Me.dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").Value = CDec(e.FormattedValue).ToString("N4")
            End If
            Application.DoEvents()
        End If
    End Sub

    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        ' Rebuilds the items grid from scratch and ticks every listed delivery, loading each one's
        ' qualifying items. dgv_Carga is not cleared here.
        If dgv_Pesquisa_Itens.Rows.Count > 0 Then dgv_Pesquisa_Itens.Rows.Clear()
        For i = 0 To dgv_Pesquisa.Rows.Count - 1
            dgv_Pesquisa.Rows.Item(i).Cells("colSelecionarMovimento").Value = True
            ' Passes True for adicionar and False for carga and limparGrid, so each call appends
            ' to the already cleared grid.
            BuscarItensVenda(dgv_Pesquisa.Rows.Item(i).Cells("colCD_LANCAMENTO").Value, dgv_Pesquisa.Rows.Item(i).Cells("colNR_DOCUMENTO").Value, True, dgv_Pesquisa.Rows.Item(i).Cells("colDS_ORIGEM").Value, False, False)
            Application.DoEvents()
        Next
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        ' Clears both item and load grids before unticking every delivery, so the screen returns
        ' to the search result alone.
        If dgv_Pesquisa_Itens.Rows.Count > 0 Then dgv_Pesquisa_Itens.Rows.Clear()
        If dgv_Carga.Rows.Count > 0 Then dgv_Carga.Rows.Clear()

        For i = 0 To dgv_Pesquisa.Rows.Count - 1
            dgv_Pesquisa.Rows.Item(i).Cells("colSelecionarMovimento").Value = False
            Application.DoEvents()
        Next
    End Sub

    Private Sub btnAdicionarTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionarTodos.Click
        ' Indexes of the items rows moved to the load are collected here. Rows are removed only
        ' after the loop, because removing rows during the For Each would change the collection
        ' being enumerated.
        Dim remover As New List(Of Integer)
        Dim achou As Boolean = False
        For Each linha As DataGridViewRow In dgv_Pesquisa_Itens.Rows
            achou = False

            ' Only rows with a positive quantity to deliver are checked against the load. CDec
            ' turns an empty cell (Nothing) into 0, so such rows are neither searched nor moved.
            If CDec(linha.Cells("colNR_QUANTIDADE_RESTANTE").Value) > 0 Then

                For i As Integer = 0 To dgv_Carga.Rows.Count - 1
                    ' A load row counts as the same item when launch code, item code, material and
                    ' origin all match.
                    If dgv_Carga.Rows.Item(i).Cells("colCD_LANCAMENTOCARGA").Value = linha.Cells("colCD_LANCAMENTO_ITEM").Value And dgv_Carga.Rows.Item(i).Cells("colCD_ITEMCARGA").Value = linha.Cells("colCD_ITEM").Value And dgv_Carga.Rows.Item(i).Cells("colCD_MATERIALCARGA").Value = linha.Cells("colCD_MATERIAL").Value And dgv_Carga.Rows.Item(i).Cells("colOrigemCarga").Value = linha.Cells("colOrigem").Value Then
                        achou = True
                        Exit For
                    End If
                Next
            End If
            If Not achou Then
                If CDec(linha.Cells("colNR_QUANTIDADE_RESTANTE").Value) > 0 Then
                    remover.Add(linha.Index)
                    ' Copies all fifteen columns into dgv_Carga in the items-grid order. Rows
                    ' already found in the load are not copied and stay in the items grid.
                    dgv_Carga.Rows.Add(linha.Cells("colCD_LANCAMENTO_ITEM").Value, linha.Cells("colNR_DOCUMENTO_ITEM").Value, linha.Cells("colCD_MATERIAL").Value, linha.Cells("colCD_CODBARRA").Value, linha.Cells("colDT_EMISSAO_ITEM").Value, linha.Cells("colDS_MATERIAL").Value, linha.Cells("colDS_UNIDADE").Value, linha.Cells("colOBS_MATERIAL").Value, linha.Cells("colNR_QUANTIDADE").Value, linha.Cells("colNR_QUANTIDADE_ENTREGUE").Value, linha.Cells("colNR_QUANTIDADE_RESTANTE").Value, linha.Cells("colNR_QUANTIDADE_DISPONIVEL_CARGA").Value, linha.Cells("colCD_ITEM").Value, linha.Cells("colNR_QUANTIDADE_TRANSITO").Value, linha.Cells("colOrigem").Value)
                End If
            End If
        Next

        ' Walks the items grid from the bottom so that the saved indexes still point at the right
        ' rows as earlier removals happen.
        For i As Integer = dgv_Pesquisa_Itens.Rows.Count - 1 To 0 Step -1
            For Each r In remover
                If i = r Then
                    dgv_Pesquisa_Itens.Rows.Remove(dgv_Pesquisa_Itens.Rows.Item(i))
                End If
            Next
        Next


    End Sub


    ''' <summary>
    ''' Moves the selected items into the load using the same four-key duplicate check. Every
    ''' selected row with a positive Qtde. Entregar then leaves the items grid, including any
    ''' already found in the load.
    ''' </summary>
    Private Sub btnAdicionarSelecionados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionarSelecionados.Click
        Dim achou As Boolean = False
        For Each linha As DataGridViewRow In dgv_Pesquisa_Itens.SelectedRows
            achou = False
            If CDec(linha.Cells("colNR_QUANTIDADE_RESTANTE").Value) > 0 Then
                For i As Integer = 0 To dgv_Carga.Rows.Count - 1
                    If dgv_Carga.Rows.Item(i).Cells("colCD_LANCAMENTOCARGA").Value = linha.Cells("colCD_LANCAMENTO_ITEM").Value And dgv_Carga.Rows.Item(i).Cells("colCD_MATERIALCARGA").Value = linha.Cells("colCD_MATERIAL").Value And dgv_Carga.Rows.Item(i).Cells("colCD_ITEMCARGA").Value = linha.Cells("colCD_ITEM").Value And dgv_Carga.Rows.Item(i).Cells("colOrigemCarga").Value = linha.Cells("colOrigem").Value Then
                        achou = True
                        Exit For
                    End If
                Next
            End If
            ' A row with zero quantity is neither copied here nor removed below, so it stays in
            ' the items grid.
            If Not achou AndAlso CDec(linha.Cells("colNR_QUANTIDADE_RESTANTE").Value) > 0 Then
                dgv_Carga.Rows.Add(linha.Cells("colCD_LANCAMENTO_ITEM").Value, linha.Cells("colNR_DOCUMENTO_ITEM").Value, linha.Cells("colCD_MATERIAL").Value, linha.Cells("colCD_CODBARRA").Value, linha.Cells("colDT_EMISSAO_ITEM").Value, linha.Cells("colDS_MATERIAL").Value, linha.Cells("colDS_UNIDADE").Value, linha.Cells("colOBS_MATERIAL").Value, linha.Cells("colNR_QUANTIDADE").Value, linha.Cells("colNR_QUANTIDADE_ENTREGUE").Value, linha.Cells("colNR_QUANTIDADE_RESTANTE").Value, linha.Cells("colNR_QUANTIDADE_DISPONIVEL_CARGA").Value, linha.Cells("colCD_ITEM").Value, linha.Cells("colNR_QUANTIDADE_TRANSITO").Value, linha.Cells("colOrigem").Value)
            End If
        Next
        For Each l As DataGridViewRow In dgv_Pesquisa_Itens.SelectedRows
            If CDec(l.Cells("colNR_QUANTIDADE_RESTANTE").Value) > 0 Then dgv_Pesquisa_Itens.Rows.Remove(l)
        Next
    End Sub

    Private Sub btnRemoverSelecionados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoverSelecionados.Click
        ' Each selected load row is appended back at the end of the items grid with its fifteen
        ' values mapped into the items-grid column order. The rows are then removed from the load
        ' in a separate pass.
        If dgv_Carga.Rows.Count > 0 Then
            For Each linha As DataGridViewRow In dgv_Carga.SelectedRows
                dgv_Pesquisa_Itens.Rows.Add(linha.Cells("colCD_LANCAMENTOCARGA").Value, linha.Cells("colNR_DOCUMENTOCARGA").Value, linha.Cells("colCD_MATERIALCARGA").Value, linha.Cells("colCD_CODBARRACARGA").Value, linha.Cells("colDT_EMISSAOCARGA").Value, linha.Cells("colDS_MATERIALCARGA").Value, linha.Cells("colDS_UNIDADECARGA").Value, linha.Cells("colDS_OBS_PRODUTOCARGA").Value, linha.Cells("colNR_QUANTIDADEVENDIDA_CARGA").Value, linha.Cells("colNR_QUANTIDADEENTREGUE_CARGA").Value, linha.Cells("colNR_QUANTIDADECARGA_CARGA").Value, linha.Cells("colNR_QUANTIDADEDISPONIVEL_CARGA").Value, linha.Cells("colCD_ITEMCARGA").Value, linha.Cells("colNR_QUANTIDADE_TRANSITOCARGA").Value, linha.Cells("colOrigemCarga").Value)
            Next

            For Each l As DataGridViewRow In dgv_Carga.SelectedRows
                dgv_Carga.Rows.Remove(l)
            Next
        End If
    End Sub

    Private Sub btnRemoverTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoverTodos.Click
        ' Runs only when the load has rows. It clears both grids and reloads the items of every
        ' ticked delivery from the database, so quantities typed in the items grid are replaced by
        ' freshly computed ones.
        If dgv_Carga.Rows.Count > 0 Then
            dgv_Carga.Rows.Clear()
            dgv_Pesquisa_Itens.Rows.Clear()
            For i As Integer = 0 To dgv_Pesquisa.Rows.Count - 1
                ' Late-bound comparison of the checkbox cell value with True. An unticked or
                ' never-set cell is skipped.
                If dgv_Pesquisa.Rows(i).Cells("colSelecionarMovimento").Value = True Then
                    BuscarItensVenda(dgv_Pesquisa.Rows.Item(i).Cells("colCD_LANCAMENTO").Value, dgv_Pesquisa.Rows.Item(i).Cells("colNR_DOCUMENTO").Value, True, dgv_Pesquisa.Rows.Item(i).Cells("colDS_ORIGEM").Value, False, False)
                End If
            Next
        End If
    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        ' Reacts only to clicks on a checkbox column in a real row. RowIndex -1 is the header.
        If TypeOf dgv_Pesquisa.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn AndAlso e.RowIndex >= 0 Then
            Dim cell As DataGridViewCheckBoxCell =
                DirectCast(dgv_Pesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCheckBoxCell)
            If (cell.OwningColumn.Name = "colSelecionarMovimento") Then
                ' EditedFormattedValue is read because Value is not yet committed when the
                ' checkbox content is clicked. It already holds the new ticked state.
                If (cell.EditedFormattedValue = True) Then
                    ' Ticking appends this delivery's items. Unticking calls RemoverItensVenda,
                    ' which takes them out of both the items grid and the load.
                    BuscarItensVenda(dgv_Pesquisa.CurrentRow.Cells.Item("colCD_LANCAMENTO").Value, dgv_Pesquisa.CurrentRow.Cells.Item("colNR_DOCUMENTO").Value, True, dgv_Pesquisa.CurrentRow.Cells.Item("colDS_ORIGEM").Value, False, False)
                Else
                    RemoverItensVenda(dgv_Pesquisa.CurrentRow.Cells.Item("colCD_LANCAMENTO").Value, dgv_Pesquisa.CurrentRow.Cells.Item("colDS_ORIGEM").Value)
                End If
            End If
        End If
    End Sub

    Private Sub dgv_Pesquisa_Itens_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa_Itens.CellEndEdit
        ' Runs after an edit of any column in the items grid and rewrites the current row's
        ' quantity as four-decimal text, so the column always holds that format after editing.
        dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").Value = CDec(dgv_Pesquisa_Itens.CurrentRow.Cells.Item("colNR_QUANTIDADE_RESTANTE").Value).ToString("N4")
    End Sub

    Private Sub btnFinalizaCarga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinalizaCarga.Click
        ' Does nothing with an empty load.
        If dgv_Carga.Rows.Count >= 1 Then
            Dim frmFechamento As New frm_ControleEntregaFechamentoCarga
            ' The closing form opens as a child of the same MDI parent. It receives this form
            ' through frmMontagemCarga.
            frmFechamento.MdiParent = Me.MdiParent
            frmFechamento.frmMontagemCarga = Me

            For Each linha As DataGridViewRow In dgv_Carga.Rows
                If Not linha.IsNewRow Then
                    ' Load rows are copied into the closing grid in its own order, with emission
                    ' date third and quantity to load seventh. The new-row placeholder is skipped.
                    frmFechamento.dgv_Itens.Rows.Add(linha.Cells("colCD_LANCAMENTOCARGA").Value, linha.Cells("colNR_DOCUMENTOCARGA").Value, linha.Cells("colDT_EMISSAOCARGA").Value, linha.Cells("colCD_MATERIALCARGA").Value, linha.Cells("colCD_CODBARRACARGA").Value, linha.Cells("colDS_MATERIALCARGA").Value, linha.Cells("colNR_QUANTIDADECARGA_CARGA").Value, linha.Cells("colDS_UNIDADECARGA").Value, linha.Cells("colDS_OBS_PRODUTOCARGA").Value, linha.Cells("colCD_ITEMCARGA").Value, linha.Cells("colNR_QUANTIDADEVENDIDA_CARGA").Value, linha.Cells("colNR_QUANTIDADEENTREGUE_CARGA").Value, linha.Cells("colNR_QUANTIDADEDISPONIVEL_CARGA").Value, linha.Cells("colNR_QUANTIDADE_TRANSITOCARGA").Value, linha.Cells("colOrigemCarga").Value)
                End If
            Next


            ' Show is modeless, so this form stays open and editable while the load is being
            ' closed.
            frmFechamento.Show()
        End If
    End Sub

#End Region

    Private Sub frm_ControleEntregaMontagemCarga_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' When the delivery-control form has results, its search is run again so its grid is
        ' rebuilt from the database after this screen closes.
        If frmControleEntrega IsNot Nothing AndAlso frmControleEntrega.dgv_Pesquisa.Rows.Count > 0 Then
            frmControleEntrega.Pesquisar()
        End If
    End Sub
End Class
