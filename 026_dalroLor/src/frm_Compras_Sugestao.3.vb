' Holds the startup, shortcut-key, printing, closing and toolbar handling of the purchase
' suggestion screen. Load reads user permissions and the system and purchasing configuration into
' fields that the rest of the form relies on, and it fills a default date range from server time.
' The print, information and help buttons simulate their shortcut key with SendKeys, so the
' keyboard and the toolbar reach the same handling. The lookup buttons set the shared frm_Nome
' value, and sometimes other shared flags, before opening a search window. The permission
' recordset opened in Load is read again in FormClosing and released in FormClosed.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        ' If any index is missing from the shared image list, the exception stops the remaining
        ' assignments, so the buttons after it keep no image.
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Sugestao_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try

            ' Permissions must load first, because FormClosing later reads
            ' TbPermissoes("X_Alterar") and FormClosed closes the recordset.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            ' The grid shows only the columns built in the designer, not one column for every
            ' property of the bound data.
            dgv_Detalhamento.AutoGenerateColumns = False
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            Dim TbConfigWms As DataSet = New DataSet
            TbConfigWms = Get_Configuracoes_Padrao_Sistema()
            ' The values are assigned only when a configuration row exists. Otherwise the fields
            ' keep their previous values. An empty column makes CInt or CBool throw, which jumps
            ' to the handler and skips the rest of the setup.
            If TbConfigWms.Tables.Count > 0 AndAlso TbConfigWms.Tables(0).Rows.Count > 0 Then
                Nr_Tempo_Meses_Calculo_Sugestao_Compra = CInt(TbConfigWms.Tables(0).Rows(0).Item("NR_TEMPO_MESES_CALCULO_SUGESTAO_COMPRA").ToString())
                X_Pesquisa_Cod_Identificacao_Vinculado = CBool(TbConfigWms.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
            End If

            Dim tabelaConfiguracoesCompras As DataSet = New DataSet
            tabelaConfiguracoesCompras = Get_Configuracoes_Compras()
            If tabelaConfiguracoesCompras.Tables.Count > 0 AndAlso tabelaConfiguracoesCompras.Tables(0).Rows.Count > 0 Then
                _deduzirEstoqueAtualSugestaoCompra = CBool(tabelaConfiguracoesCompras.Tables(0).Rows(0).Item("X_DEDUZIR_ESTOQUE_ATUAL_SUGESTAO_COMPRA").ToString())
                _regraQuantidadeSugerida = tabelaConfiguracoesCompras.Tables(0).Rows(0).Item("DS_REGRA").ToString().Trim()
                ' The stored number is read as a Long and cast to the TipoCustoSugestaoCompra
                ' enum, so it must match one of that enum's values.
                _tipoCusto = CType(ToLong(tabelaConfiguracoesCompras.Tables(0).Rows(0).Item("NR_CUSTO_SUGESTAO_COMPRA").ToString, 0), TipoCustoSugestaoCompra)
            End If

            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial_Logada

            ' The start date is the server date moved back by the configured number of months.
            ' With 6 it is six months before today. AddMonths clamps the day to the end of a
            ' shorter month.
            txt_DtEmissao_Inicio.Text = Busca_DataHora_Servidor(1).AddMonths((Nr_Tempo_Meses_Calculo_Sugestao_Compra * -1))
            txt_DtEmissao_Fim.Text = Busca_DataHora_Servidor(1)

            CarregarConfiguracoesNumeroCasasDecimais()
            ' The repository is created after the decimal-place settings are loaded, using the
            ' shared base repository instance.
            _materialRepositorio = New MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

            ' The query reads a single configuration value and falls back to False.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & ControlChars.NewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Sugestao_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each branch fires only when Shift is not held. Handled stays False, so the key also
            ' goes on to normal processing.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled Then txt_Produto.Focus()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                Call Imprimir()
                e.Handled = False
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The main temporary table is passed first, then its related views as one
                ' newline-separated list.
                Call Informacao_Tabelas(Me, "TMP_MATERIAIS_SUGESTAO_COMPRA", _
                                        "SRE_TMP_MATERIAIS_SUGESTAO_COMPRA" & vbNewLine _
                                        & "SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO" & vbNewLine _
                                        & "SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_PDV" & vbNewLine _
                                        & "SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_OUTRAS_NOTAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & ControlChars.NewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Imprimir()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration window opens before the report is built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The formula limits the report to rows written by the current user, because the
            ' temporary table is shared by all users.
            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_SUGESTAO_COMPRA.CD_USUARIO} = " & Codigo_Usuario

            Call Centra_Relatorio("rel_Compras_Sugestao_Compra.lay", _
                                  "CONSULTA COMPRAS SUGESTAO.", _
                                  "Consulta compras sugestão - Séries", _
                                  Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                             Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Compras_Sugestao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Sugestao_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is the ADO open state. The recordset is closed only if it is still open,
            ' then dropped.
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Sugestao_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-changes check runs only for users with alter permission. A disabled
            ' search button is taken to mean that an edit is in progress.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Pesquisar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & _
                                       "Salvar Registro?", _
                                       MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, _
                                       My.Application.Info.Title)
                        ' Cancel keeps the form open. Yes changes nothing here and falls through
                        ' to the error check below. No clears the validation marks and disposes
                        ' the form only when the MDI parent is closing.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' Closing is blocked while the shared ErrorProvider still marks errors on this
                ' form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Compras_Sugestao_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            ' The form is maximized on Shown, after it is first displayed, rather than during
            ' Load.
            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The help shortcut key is simulated, so the button and the key go through the same
            ' key handling.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Executar.Click
        ' This handler has no try block of its own.
        GerarOrdemCompra()
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Filial.Click
        Try
            ' The caller name and the typed branch code are left in shared variables for the
            ' branch search window to read.
            frm_Nome = Me.Name
            txt_DescCampo = ed_Filial.Text
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Fornecedor_Principal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Fornecedor_Principal.Click
        Try
            ' The flag marks the main supplier field as the target. The "_Fornecedor" suffix on
            ' frm_Nome tells this lookup apart from the others opened by the same form.
            campoFornecedorDestinoPrincipal = True
            frm_Nome = Me.Name & "_Fornecedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Grupo.Click
        Try
            ' Only the plain form name is passed here. This is the same value the branch lookup
            ' uses, unlike the suffixed supplier and brand lookups.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' The print key is simulated, so the Cd_Imprimir branch of KeyDown runs Imprimir just
            ' as the keyboard shortcut does.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            ' The information key is simulated to reach the Cd_InfoTab branch of KeyDown, which
            ' lists the temporary table and its views.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            ' The "_Marca" suffix separates the brand lookup from the other lookups that share the
            ' generic search window.
            frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
