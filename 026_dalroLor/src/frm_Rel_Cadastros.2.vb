' Prepares and launches the registration reports chosen on this form. Carrega_Imagens puts icons
' from the main form's shared image list on the toolbar buttons. Configura_Layout_Combo_Relatorios
' resets the layout combo for the chosen report type. Relatorio copies the filter values into
' fields of frm_Principal and module-level variables, then picks a layout file and title for
' Centra_Relatorio from the report and layout combo texts. Each method passes any exception to
' Trata_Erros with the form name, so a failure is reported instead of escaping the caller.
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

#Region "Configurações para relatórios"
    ''' <summary>
    ''' Icons are taken by position from frm_Principal.img_Menus, so changing the order of that list
    ''' changes the icons here. An index past its end throws and goes to the Catch, and the buttons
    ''' after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' CARREGAR IMAGENS PARA DENTRO DOS BOTÕES                                                                       '
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            'Imagens para dentro dos botões
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)
        Catch ex As Exception
            ' The current method name is added to the message to show which routine failed, and
            ' Me.Name identifies the form.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Everything the report needs is written to shared state before Centra_Relatorio is called:
    ''' the name, dates, model, print style and caller names first, then frm_Chamou, then the call.
    ''' </summary>
    Private Sub Relatorio()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Sub_Rotina de montagem das variáveis enviadas para relatório                                           '
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            'Monta o texto de posicionamento
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' Lets the new status text repaint before the slower report setup holds the UI thread.
            Application.DoEvents()

            ' Trim turns a blank or whitespace-only name into "", so frm_Principal gets "" instead
            ' of spaces. VB's Trim also returns "" for Nothing.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            ' The dates are passed on as the raw text typed in the boxes, with no parsing here.
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            ' SelectedIndex is -1 when nothing is chosen in cmb_Modelo, and that value is passed
            ' on unchanged.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex

            'Identificação do Nome do FORM
            nomeRelatorioEdoc = Me.Name

            'Estilo de relatório
            If cmb_Modo_Impressao.Text = "Gráfico" Then
                ' Only the exact text "Gráfico" gives 1. Any other text, including an empty combo,
                ' gives 2.
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If

            'Identificação do Nome do FORM
            frm_Chamou_Relatorio = Me.Name

            ' This matches on the visible combo texts. If an item is renamed, no Case matches it,
            ' and nothing is launched for that choice.
            Select Case cmb_Relatorio.Text
                Case "Entidades"
                    ' Mid keeps the first 17 characters of the form name. For a name of
                    ' frm_Rel_Cadastros that is the whole name, which gives
                    ' frm_Rel_Cadastros_Entidades.
                    frm_Chamou = Mid(Me.Name, 1, 17) + "_Entidades"
                    Select Case cmb_Layout.Text
                        Case "Todos"
                            ' Several layouts share rel_Cadastros_Entidades.lay and differ only in
                            ' the title passed as the third argument.
                            Call Centra_Relatorio("rel_Cadastros_Entidades.lay", Me.Text, "RELATÓRIO DE ENTIDADES CADASTRADAS.", Nothing, "", 0)
                        Case "Clientes"
                            Call Centra_Relatorio("rel_Cadastros_Entidades.lay", Me.Text, "RELATÓRIO DE CLIENTES CADASTRADOS.", Nothing, "", 0)
                        Case "Clientes - Tipo"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Tipo.lay", Me.Text, "RELATÓRIO DE CLIENTES CADASTRADOS POR TIPO.", Nothing, "", 0)
                        Case "Clientes - Cidade"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Cidade.lay", Me.Text, "RELATÓRIO DE CLIENTES CADASTRADOS POR CIDADE.", Nothing, "", 0)
                        Case "Clientes - Estado/UF"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Estado_UF.lay", Me.Text, "RELATÓRIO DE CLIENTES CADASTRADOS POR ESTADO/UF.", Nothing, "", 0)
                        Case "Clientes - Vendedor"
                            Call Centra_Relatorio("rel_Clientes_Vendedor.lay", Me.Text, "RELATÓRIO DE CLIENTES POR VENDEDOR.", Nothing, "", 0)
                        Case "Clientes - Melhor Dia"
                            Call Centra_Relatorio("rel_Clientes_Melhor_Dia_Vencimento.lay", Me.Text, "RELATÓRIO DE CLIENTES POR MELHOR DIA DE VENCIMENTO.", Nothing, "", 0)
                        Case "Clientes - Origem"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Origem.lay", Me.Text, "RELATÓRIO DE CLIENTES POR ORIGEM.", Nothing, "", 0)
                        Case "Fornecedores"
                            Call Centra_Relatorio("rel_Cadastros_Entidades.lay", Me.Text, "RELATÓRIO DE FORNECEDORES CADASTRADOS.", Nothing, "", 0)
                        Case "Vendedores"
                            Call Centra_Relatorio("rel_Cadastros_Entidades.lay", Me.Text, "RELATÓRIO DE VENDEDORES CADASTRADOS.", Nothing, "", 0)
                        Case "Funcionários"
                            Call Centra_Relatorio("rel_Cadastros_Entidades.lay", Me.Text, "RELATÓRIO DE FUNCIONÁRIOS CADASTRADOS.", Nothing, "", 0)
                        Case "Transportadores"
                            Call Centra_Relatorio("rel_Cadastros_Entidades.lay", Me.Text, "RELATÓRIO DE TRANSPORTADORES CADASTRADOS.", Nothing, "", 0)
                        Case "Gráfico CPF/CNPJ"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Grafico.lay", Me.Text, "RELATÓRIO DE GRÁFICO DE ENTIDADES.", Nothing, "", 0)
                        Case "Mala Direta"
                            Call Centra_Relatorio("rel_Entidades_Mala_Direta.lay", Me.Text, "RELATÓRIO DE ENTIDADES - MALA DIRETA.", Nothing, "", 0)
                        Case "Aniversário - Clientes"
                            ' Replaces the _Entidades suffix set above, so this layout gets its
                            ' own frm_Chamou value before its call.
                            frm_Chamou = Mid(Me.Name, 1, 17) + "_Entidades_Aniversario"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Aniversario.lay", Me.Text, "RELATÓRIO DE ENTIDADES - ANIVERSÁRIO CLIENTES.", Nothing, "", 0)
                        Case "Eventos"
                            Call Centra_Relatorio("rel_Cadastros_Entidades_Eventos.lay", Me.Text, "RELATÓRIO EVENTO DE CLIENTES.", Nothing, "", 0)
                    End Select
                Case "Usuários"
                    ' Every layout under Usuários uses this one frm_Chamou value. Layout text
                    ' other than the two cases sets it and then calls nothing.
                    frm_Chamou = Mid(Me.Name, 1, 17) + "_Usuarios"
                    Select Case cmb_Layout.Text
                        Case "Cadastro"
                            Call Centra_Relatorio("rel_Cadastros_Usuarios.lay", Me.Text, "RELATÓRIO DE USUÁRIOS CADASTRADOS.", Nothing, "", 0)
                        Case "Permissões"
                            Call Centra_Relatorio("rel_Cadastros_Usuarios_Permissoes.lay", Me.Text, "RELATÓRIO DE PERMISSÕES DE USUÁRIOS CADASTRADOS.", Nothing, "", 0)
                    End Select
                ' Contatos sets frm_Chamou only inside its single layout case, so any other layout
                ' text calls nothing.
                Case "Contatos"
                    Select Case cmb_Layout.Text
                        Case "Aniversário - Contatos"
                            frm_Chamou = Mid(Me.Name, 1, 17) + "_Contatos_Aniversario"
                            Call Centra_Relatorio("rel_Cadastros_Contatos_Aniversario.lay", Me.Text, "RELATÓRIO DE ENTIDADES - ANIVERSÁRIO CONTATOS.", Nothing, "", 0)
                    End Select
            End Select

            'Limpa o nome do relatório chamador
            frm_Chamou = ""
        Catch ex As Exception
            ' This handler also covers exceptions raised inside Centra_Relatorio, since that call
            ' runs within this Try.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first layout item for each known report type. Entidades and Contatos also
    ''' re-enable the combo, while Usuários and Materiais keep its current Enabled state. Any other
    ''' report text leaves the combo untouched.
    ''' </summary>
    Private Sub Configura_Layout_Combo_Relatorios()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' COMBO RELATÓRIO                                                                                               '
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            Select Case cmb_Relatorio.Text
                Case "Entidades"
                    cmb_Layout.Enabled = True
                    ' Setting SelectedIndex to 0 throws when the combo has no items, and the
                    ' exception goes to the Catch below.
                    cmb_Layout.SelectedIndex = 0
                Case "Usuários"
                    cmb_Layout.SelectedIndex = 0
                Case "Materiais"
                    cmb_Layout.SelectedIndex = 0
                Case "Contatos"
                    cmb_Layout.Enabled = True
                    cmb_Layout.SelectedIndex = 0
            End Select
        Catch ex As Exception
            ' Errors from any branch end here, reported the same way as in the other two routines.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
