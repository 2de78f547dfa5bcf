' Sets the Portuguese tooltip text of each known button on a form's toolbar from the button's
' Name, adding the text that Busca_Descricao_Tecla returns for the matching shortcut code. The
' toolbar is taken as a late-bound Object, so any control exposing Items with Name and ToolTipText
' works. The status label reports progress, and every exception goes to Trata_Erros.
Imports External.Procedures_DAO.Procedures_DAO

Imports ADODB
Imports System.Data.OleDb
Imports System.Math
Imports System.DateTime
Imports System.Data.SqlClient

Imports System.Security.Cryptography

Partial Public Module Procedures

    Public Sub Dicas_BarraMenu(ByVal F As Form, ByVal Barra As Object)
        Try
            ' An empty toolbar returns here, before the status label is touched, so "Pronto." is
            ' only shown after a toolbar with items is processed.
            If Barra.Items.Count = 0 Then Exit Sub
            st_Status.Text = "Aguarde... Configurando Barra de Menu."
            ' DoEvents lets the waiting message repaint before the loop runs.
            Application.DoEvents()
            Dim X As Byte
            For X = 0 To Barra.Items.Count - 1
                ' Matching is by exact item Name. Items with names not listed below keep whatever
                ' tooltip they already had.
                Select Case Barra.Items(X).Name
                    Case "btn_Novo" '     "Novo Cadastro "
                        Barra.Items(X).ToolTipText = "Novo Registro - " & Busca_Descricao_Tecla(Cd_Novo)
                    Case "btn_Salvar" '  "Salvar Registro"
                        Barra.Items(X).ToolTipText = "Salvar Registro - " & Busca_Descricao_Tecla(Cd_Salvar)
                    Case "btn_Editar" '  "Editar Registro"
                        Barra.Items(X).ToolTipText = "Alterar Registro - " & Busca_Descricao_Tecla(Cd_Editar)
                    Case "btn_Excluir" ' "Excluir Registro "
                        Barra.Items(X).ToolTipText = "Excluir Registro - " & Busca_Descricao_Tecla(Cd_Excluir)
                    Case "btn_Pesquisar" '  "Localizar Registros", "Localizar Registro(s)"
                        ' Forms whose first eight name characters are "frm_Pesq" get the plain
                        ' text with no shortcut. For example, "frm_PesqCliente" gives "Localizar
                        ' Registro", while "frm_Cliente" gets the suffix. Mid returns the whole
                        ' name when it is shorter than eight characters, so short names take the
                        ' suffixed branch.
                        If Mid(F.Name, 1, 8) <> "frm_Pesq" Then
                            Barra.Items(X).ToolTipText = "Localizar Registro - " & Busca_Descricao_Tecla(Cd_Pesquisar)
                        Else
                            Barra.Items(X).ToolTipText = "Localizar Registro"
                        End If
                    Case "btn_Imprimir" ' "Imprimir Registro/Relatorio"
                        Barra.Items(X).ToolTipText = "Imprimir Registro - " & Busca_Descricao_Tecla(Cd_Imprimir)
                    Case "btn_Ajuda" ' "Ajuda Contextual"
                        If Mid(F.Name, 1, 8) <> "frm_Pesq" Then
                            Barra.Items(X).ToolTipText = "Ajuda - " & Busca_Descricao_Tecla(Cd_Ajuda)
                        Else
                            Barra.Items(X).ToolTipText = "Ajuda"
                        End If
                    Case "btn_Informacao" '  "Informações Tabela"
                        Barra.Items(X).ToolTipText = "Informações da Tabela - " & Busca_Descricao_Tecla(Cd_InfoTab)
                    ' Close, clear, multi-select, navigator and back/forward buttons get fixed
                    ' text with no shortcut lookup.
                    Case "btn_Sair" ' "Fechar a Janela Ativa"
                        Barra.Items(X).ToolTipText = "Fechar Janela"
                    Case "btn_Cancelar" ' "Cancelar Salvar/Alterar"
                        Barra.Items(X).ToolTipText = "Cancelar Operação - " & Busca_Descricao_Tecla(Cd_Cancelar)
                    Case "btn_Limpar" ' "Limpar Dados Tela"
                        Barra.Items(X).ToolTipText = "Limpar Campos de Dados"
                    Case "btn_MultiSelecao" ' "Multi-Seleção"
                        Barra.Items(X).ToolTipText = "Confirma Multi-Seleção"
                    Case "BindingNavigatorMoveLastItem" '   "Ultimo Registro"
                        Barra.Items(X).ToolTipText = "Move para Último Registro"
                    Case "BindingNavigatorMoveFirstItem" '  "Primeiro Registro"
                        Barra.Items(X).ToolTipText = "Move para Primeiro Registro"
                    Case "BindingNavigatorMovePreviousItem" ' "Registro Anterior"
                        Barra.Items(X).ToolTipText = "Move para o Registro Anterior"
                    Case "BindingNavigatorMoveNextItem" ' "Proximo Registro"
                        Barra.Items(X).ToolTipText = "Move para o Próximo Registro"
                    Case "btn_Voltar" ' "Voltar"
                        Barra.Items(X).ToolTipText = "Voltar"
                    Case "btn_Avancar" ' "Avançar"
                        Barra.Items(X).ToolTipText = "Avançar"
                    Case "btn_ConsultaNFE" '  "Consulta de NF-e"
                        Barra.Items(X).ToolTipText = "Consultar NF-e On-Line [Browser]"
                    Case "btn_Executar"
                        ' The seven-character "frm_Rel" prefix marks report forms. There the
                        ' button reuses the print shortcut code Cd_Imprimir rather than a code of
                        ' its own.
                        If Mid(F.Name, 1, 7) <> "frm_Rel" Then
                            Barra.Items(X).ToolTipText = "Executar/Gerar"
                        Else
                            Barra.Items(X).ToolTipText = "Gerar Relatório - " & Busca_Descricao_Tecla(Cd_Imprimir)
                        End If
                End Select
            Next
            X = Nothing
            ' This is reached only when every item was processed without an exception. Otherwise
            ' the waiting message stays and Trata_Erros receives the message with the method name
            ' appended.
            st_Status.Text = "Pronto."
        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "") : End Try
    End Sub

End Module
