' Sets Portuguese tooltips on the items of a form's toolbar while a "please wait" message shows in
' the main form's status bar. A first Select picks a tooltip by item name and appends the shortcut
' description that Busca_Descricao_Tecla returns for the matching Cd_ constant. A second Select
' rewrites the built-in English navigator captions. If X_Usa_Atalho_Menu is set, the user's
' shortcut configuration is then applied to the same bar. Any exception goes to Trata_Erros along
' with the form name.
Imports ADODB
Imports System.Reflection
Imports System.Data.DataTableExtensions
Imports System.Windows.Forms
Imports System.Windows.Forms.ToolStripItemDisplayStyle
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Lancamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities

Partial Public Module Procedures

#Region "Efetuar_Carga_Inicial"
    ''' <summary>
    ''' Barra is typed as Object, so Items, Name and ToolTipText are resolved at run time and any
    ''' toolbar-like control with an Items collection is accepted.
    ''' </summary>
    Public Sub Dicas_BarraMenu(ByVal Formulario As Form, ByVal Barra As Object)


        Try

            ' An empty bar ends the routine before the status text changes, so the status bar
            ' keeps its previous message.
            If Barra.Items.Count = 0 Then Exit Sub 'Se estiver Zerado está em Design. Então Exit

            frm_Principal.st_Status.Text = "Aguarde... Configurando Barra de Menu."
            ' Lets the status label repaint before the loop runs on the UI thread.
            Application.DoEvents()

            ' A Byte index covers at most 256 items, so a bar with more items raises an overflow
            ' that the Catch block reports.
            Dim X As Byte

            For X = 0 To Barra.Items.Count - 1

                Select Case Barra.Items.Item(X).Name

                    Case "btn_Novo", "btnNovo"
                        Barra.Items.Item(X).ToolTipText = "Novo Registro - " + Busca_Descricao_Tecla(Cd_Novo)

                    Case "btn_Salvar", "btnSalvar"
                        Barra.Items.Item(X).ToolTipText = "Salvar Registro - " + Busca_Descricao_Tecla(Cd_Salvar)

                    Case "btn_Editar", "btnEditar"
                        Barra.Items.Item(X).ToolTipText = "Alterar Registro - " + Busca_Descricao_Tecla(Cd_Editar)

                    Case "btn_Excluir", "btnExcluir"
                        Barra.Items.Item(X).ToolTipText = "Excluir Registro - " + Busca_Descricao_Tecla(Cd_Excluir)

                    Case "btn_Pesquisar", "btnPesquisar"
                        ' The first eight characters of the form name are compared, so a form such
                        ' as "frm_PesqCliente" gets "Localizar Registro" with no shortcut text.
                        If Mid(Formulario.Name, 1, 8) <> "frm_Pesq" Then
                            Barra.Items.Item(X).ToolTipText = "Localizar Registro - " + Busca_Descricao_Tecla(Cd_Pesquisar)
                        Else
                            Barra.Items.Item(X).ToolTipText = "Localizar Registro"

                        End If

                    Case "btn_Imprimir", "btnImprimir"
                        Barra.Items.Item(X).ToolTipText = "Imprimir Registro - " + Busca_Descricao_Tecla(Cd_Imprimir)

                    Case "btn_Ajuda", "btnAjuda"
                        If Mid(Formulario.Name, 1, 8) <> "frm_Pesq" Then
                            Barra.Items.Item(X).ToolTipText = "Ajuda - " + Busca_Descricao_Tecla(Cd_Ajuda)
                        Else
                            Barra.Items.Item(X).ToolTipText = "Ajuda"
                        End If

                    Case "btn_Informacao", "bntInformacoes"
                        Barra.Items.Item(X).ToolTipText = "Informações da Tabela - " + Busca_Descricao_Tecla(Cd_InfoTab)

                    Case "btn_Sair", "btnSair"
                        Barra.Items.Item(X).ToolTipText = "Fechar Janela"

                    Case "btn_Cancelar", "btnCancelar"
                        Barra.Items.Item(X).ToolTipText = "Cancelar Operação - " + Busca_Descricao_Tecla(Cd_Cancelar)

                    Case "btn_Limpar", "btnLimpar"
                        Barra.Items.Item(X).ToolTipText = "Limpar Campos de Dados"

                    Case "btn_MultiSelecao", "bntMultiSelecao"
                        Barra.Items.Item(X).ToolTipText = "Confirma Multi-Seleção"

                    Case "BindingNavigatorMoveLastItem" 'Ultimo
                        Barra.Items.Item(X).ToolTipText = "Move para Último Registro"

                    Case "BindingNavigatorMoveFirstItem" 'Primero
                        Barra.Items.Item(X).ToolTipText = "Move para Primeiro Registro"

                    Case "BindingNavigatorMovePreviousItem" 'Anterior
                        Barra.Items.Item(X).ToolTipText = "Move para o Registro Anterior"

                    Case "BindingNavigatorMoveNextItem" 'Proximo
                        Barra.Items.Item(X).ToolTipText = "Move para o Próximo Registro"

                    Case "btn_Voltar", "bntVoltar"
                        Barra.Items.Item(X).ToolTipText = "Voltar"

                    Case "btn_Avancar", "btnAvancar"
                        Barra.Items.Item(X).ToolTipText = "Avançar"

                    Case "btn_ConsultaNFE"
                        Barra.Items.Item(X).ToolTipText = "Consultar NF-e On-Line [Browser]"

                    Case "btn_Executar", "btnExecutar"
                        ' Only forms whose names begin with "frm_Rel" get the report caption with
                        ' the Cd_Imprimir shortcut. Every other form gets "Executar/Gerar" with no
                        ' key text.
                        If Mid(Formulario.Name, 1, 7) <> "frm_Rel" Then
                            Barra.Items.Item(X).ToolTipText = "Executar/Gerar"
                        Else
                            Barra.Items.Item(X).ToolTipText = "Gerar Relatório - " + Busca_Descricao_Tecla(Cd_Imprimir)
                        End If

                    Case "btn_Executar_SQL"
                        Barra.Items.Item(X).ToolTipText = "Executar Script SQL - " + Busca_Descricao_Tecla(Cd_Imprimir)

                End Select

                'Ajuste de Descrição Inglês
                Select Case Barra.Items.Item(X).ToolTipText

                    ' This match runs on whatever tooltip is present after the name-based Select.
                    ' It therefore also translates navigator items whose names were not matched
                    ' above. Both spellings of the item-count text are accepted.
                    Case "Move first"
                        Barra.Items.Item(X).ToolTipText = "Move para Primeiro Registro"

                    Case "Move next"
                        Barra.Items.Item(X).ToolTipText = "Move para o Próximo Registro"

                    Case "Move last"
                        Barra.Items.Item(X).ToolTipText = "Move para Último Registro"

                    Case "Move previous"
                        Barra.Items.Item(X).ToolTipText = "Move para o Registro Anterior"

                    Case "Total number de items", "Total number of items"
                        Barra.Items.Item(X).ToolTipText = "Total de Registros"

                End Select

            Next

            If X_Usa_Atalho_Menu = True Then
                ' This runs only after every item has its default tooltip, so it receives the bar
                ' already filled in.
                Get_Configuracoes_Teclas_Atalhos_Usuario(Formulario, Barra)
            End If


            X = 0

            ' This line is reached only on success. After an exception, the status bar keeps
            ' showing the "Aguarde..." message.
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' The current method's name is added to the message so the error log shows which
            ' routine failed.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Formulario.Name, Nothing)
        End Try

    End Sub


#End Region

End Module
