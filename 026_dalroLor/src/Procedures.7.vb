' Holds the click handlers for the search screen's context buttons, each storing a per-user or
' per-group search setting in the database through the shared connection in ConexaoBd.CnBanco. The
' group toggle inserts or deletes a row, then reloads
' Variaveis.Lista_Pesquisa_Configurada_Grupo_Usuario from the table. The field, method and hide
' handlers first resolve the form code from TBL_FORMULARIOS using Nome_Formulario_MDI, then update
' TBL_USUARIOS_PERMISSOES for Variaveis.Codigo_Usuario. The column handlers open a configuration
' form and then read Variaveis.txt_DescCampo to decide whether to dispose the search form. Errors
' go to Trata_Erros with the handler's name.
Imports System.Security.Cryptography
Imports System.Math
Imports System.Drawing.Printing
Imports System.Management
Imports CrystalDecisions.Shared

Partial Public Module Procedures

#Region "    Variáveis"

    '   PESQUISAS

#End Region

#Region "    Pesquisas"

    Private Sub btn_Configura_Coluna_Grid_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Configura_Coluna_Grid_Grupo.Click

        'Botão de contexto no filtro na tela de pesquisa permite ativar ou desativar habilitação de pesquisa configurada por grupo de usuários (TC045)

        Try

            ' The group code is concatenated into the SQL as a bare number, so a non-numeric value
            ' ends the handler before any query runs.
            If Not IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                Exit Sub
            End If

            ' The form name becomes the DS_FORM_PESQUISA key for the lookup, the insert, the
            ' delete and every reloaded list entry.
            Variaveis.frm_Nome = Formulario_Pesquisa.Name

            Dim Tabela_RecordSet As ADODB.Recordset = New ADODB.Recordset
            Dim Expr_RecordSet As String = ""

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando Pesquisa [" & Variaveis.frm_Nome & "] por Grupo."
            Application.DoEvents()

            With Tabela_RecordSet

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Single quotes in the form name are doubled so the name stays inside the SQL
                ' string literal; the group code is not quoted.
                Expr_RecordSet = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS_CONFIGURADAS_GRUPO_USUARIO WHERE (DS_FORM_PESQUISA = '" & Replace(Variaveis.frm_Nome, "'", "''") & "') AND (CD_GRUPO_USUARIO = " & Variaveis.Cod_Grupo_Usuario & ")"
                ' With a client-side cursor, RecordCount gives the real row count, so the next
                ' test can choose between the enable and disable branches.
                .Open(Expr_RecordSet, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Expr_RecordSet = String.Empty

                ' No matching row means the search is not configured for this group, so this
                ' branch offers to insert one; an existing row leads to the delete branch instead.
                If .RecordCount <= 0 Then

                    If MsgBox("CONFIRMA HABILITAR PESQUISA POR GRUPO DE USUÁRIOS?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                        ' State 1 is the open state, so Close is only called on an open recordset.
                        If .State = 1 Then
                            .Close()
                        End If
                        Tabela_RecordSet = Nothing
                        Exit Sub
                    End If

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Ativando Pesquisa [" & Variaveis.frm_Nome & "] por Grupo."
                    Application.DoEvents()

                    ' The new row is written through the open recordset rather than by an INSERT
                    ' statement, so the recordset must stay open until Update has run.
                    .AddNew()
                    .Fields("DS_FORM_PESQUISA").Value = Variaveis.frm_Nome
                    .Fields("CD_GRUPO_USUARIO").Value = Variaveis.Cod_Grupo_Usuario
                    .Update()

                Else

                    If MsgBox("PESQUISA JÁ HABILITADA POR GRUPO DE USUÁRIOS!" & vbNewLine & vbNewLine & "CONFIRMA DESABILITAR CONFIGURAÇÃO?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                        If .State = 1 Then
                            .Close()
                        End If
                        Tabela_RecordSet = Nothing
                        Exit Sub
                    End If

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Desativando Pesquisa [" & Variaveis.frm_Nome & "] por Grupo."
                    Application.DoEvents()

                    ' The delete goes through the connection with the same two conditions as the
                    ' lookup, so every duplicate row for this form and group is removed at once.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONFIGURACOES_PESQUISAS_CONFIGURADAS_GRUPO_USUARIO WHERE (DS_FORM_PESQUISA = '" & Replace(Variaveis.frm_Nome, "'", "''") & "') AND (CD_GRUPO_USUARIO = " & Variaveis.Cod_Grupo_Usuario & ")")

                End If

                ' The same Recordset object is reused for the reload, so it has to be closed
                ' before it is opened again.
                If .State = 1 Then
                    .Close()
                End If

                ' Recarrega a lista de pesquisas configuradas para o grupo do usuário
                Expr_RecordSet = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS_CONFIGURADAS_GRUPO_USUARIO WHERE (CD_GRUPO_USUARIO = " & Variaveis.Cod_Grupo_Usuario & ")"
                ' The reload filters only by group, so the list covers every configured search
                ' form of the group and not just the current one.
                .Open(Expr_RecordSet, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Expr_RecordSet = String.Empty

                ' The list is always replaced; after the last row is deleted it is left empty.
                Variaveis.Lista_Pesquisa_Configurada_Grupo_Usuario = New List(Of Pesquisa_Configurada_Grupo_Usuario)

                If .RecordCount > 0 Then

                    Do While Not .EOF
                        ' Each entry takes its form name from the row, while the group is taken
                        ' from the variable instead of the row.
                        Variaveis.Lista_Pesquisa_Configurada_Grupo_Usuario.Add(New Pesquisa_Configurada_Grupo_Usuario With {.Formulario = Tabela_RecordSet.Fields("DS_FORM_PESQUISA").Value, .Grupo = Variaveis.Cod_Grupo_Usuario})
                        .MoveNext()
                    Loop

                End If

                ' Clearing the variable does not end the With block, which keeps its own reference
                ' to the recordset, so the Close that follows still acts on it.
                Tabela_RecordSet = Nothing

                If .State = 1 Then
                    .Close()
                End If

            End With

            ' This point is reached only after the user confirmed enabling or disabling, because a
            ' No answer leaves the handler earlier.
            If Not Formulario_Pesquisa Is Nothing Then
                Formulario_Pesquisa.Dispose()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    Private Sub btn_Configura_Combo_Filtro_Click(sender As Object, e As EventArgs) Handles btn_Configura_Combo_Filtro.Click

        'USUAR.F006.V001.I023 - OK Módulo Usuário - Exibir filtros de pesquisa.

        'Botão de contexto no filtro na tela de pesquisa permite alterar campo a Escolher ou o método de pesquisa (TC025, O genérico)

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
            Application.DoEvents()

            ' The form code is looked up in TBL_FORMULARIOS by the MDI form name. The handler's
            ' own name is passed along, presumably to identify the caller.
            Dim Codigo_Filtro_Pesquisa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Replace(Nome_Formulario_MDI, "'", "''") & "'", "", "")

            ' Any non-numeric result, such as an empty string from a failed lookup, becomes 0, and
            ' the test below then skips both updates and the success message.
            If Not IsNumeric(Codigo_Filtro_Pesquisa) Then
                Codigo_Filtro_Pesquisa = 0
            End If

            If Codigo_Filtro_Pesquisa > 0 Then

                Dim Expr_SQL As String = ""

                ' Verificar se os controles foram localizados
                Dim Ctrls_Campos As Object = Formulario_Pesquisa.Controls.Find("cmb_Campos", True)
                ' Both control holders are typed Object, so Length and SelectedIndex on the found
                ' controls are resolved at run time.
                Dim Ctrls_Metodos As Object

                ' Find searches the whole control tree of the search form; if the combo is
                ' missing, the field update is skipped and the method update can still run.
                If Ctrls_Campos.Length > 0 Then

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Campo Pesquisa."
                    Application.DoEvents()

                    ' Atualiza o campo no banco de dados conforme a opção escolhida
                    Expr_SQL = "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET CD_CAMPO = " & Ctrls_Campos(0).SelectedIndex & " WHERE CD_FORMULARIO = " & Codigo_Filtro_Pesquisa & " AND CD_CODUSUARIO = " & Variaveis.Codigo_Usuario
                    ConexaoBd.CnBanco.Execute(Expr_SQL)
                    Expr_SQL = ""

                End If

                ' Verificar se o controle foi localizado 
                Ctrls_Metodos = Formulario_Pesquisa.Controls.Find("cmb_Metodo", True)
                If Ctrls_Metodos.Length > 0 Then

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Método Pesquisa."
                    Application.DoEvents()

                    ' Atualiza o campo no banco de dados conforme a opção escolhida
                    Expr_SQL = "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = " & Ctrls_Metodos(0).SelectedIndex & " WHERE CD_FORMULARIO = " & Codigo_Filtro_Pesquisa & " AND CD_CODUSUARIO = " & Variaveis.Codigo_Usuario
                    ConexaoBd.CnBanco.Execute(Expr_SQL)
                    Expr_SQL = ""

                End If

                ' The message is shown whenever the form code is valid, even if neither combo was
                ' found and nothing was updated.
                MsgBox("CONFIGURAÇÃO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    Private Sub btn_Ocultar_Pesquisa_Click(sender As Object, e As EventArgs) Handles btn_Ocultar_Pesquisa.Click

        'USUAR.F006.V002.I029 - OK Módulo Usuário - Exibir marcação para ocultação de campos na Tela de Pesquisa.

        'Botão de contexto no filtro na tela de pesquisa permite ocultar campos na tela de pesquisa(TC040,TC047)

        Dim Codigo_Filtro_Pesquisa As String
        Dim Tabela_RecordSet As ADODB.Recordset
        Dim Expr_RecordSet As String
        ' AChecked starts as False, so if no permission row exists the button ends up unchecked.
        Dim AChecked As Boolean

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            Application.DoEvents()

            Codigo_Filtro_Pesquisa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Replace(Nome_Formulario_MDI, "'", "''") & "'", "", "")

            If Not IsNumeric(Codigo_Filtro_Pesquisa) Then
                Codigo_Filtro_Pesquisa = 0
            End If

            If Codigo_Filtro_Pesquisa > 0 Then

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Ocultar Pesquisa."
                Application.DoEvents()

                ' Inverte o valor da marcação de ocultação de filtro de pesquisa conforme o valor atual no banco de dados
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_OCULTA_PESQUISA = CASE WHEN X_OCULTA_PESQUISA = 1 THEN 0 ELSE 1 END WHERE CD_FORMULARIO = " & Codigo_Filtro_Pesquisa & " AND CD_CODUSUARIO = " & Variaveis.Codigo_Usuario)

                ' Atualiza a marcação de oculta pesquisa no botão de contexto que foi clicado
                Tabela_RecordSet = New ADODB.Recordset

                Expr_RecordSet = ""
                ' The value is read back after the update so the button reflects what the database
                ' now holds, not a value guessed on the client.
                Expr_RecordSet = String.Format("SELECT X_OCULTA_PESQUISA FROM DBO.TBL_USUARIOS_PERMISSOES WHERE CD_FORMULARIO =  {0} And CD_CODUSUARIO = {1}", Codigo_Filtro_Pesquisa, Variaveis.Codigo_Usuario)
                Tabela_RecordSet.ActiveConnection = ConexaoBd.CnBanco
                Tabela_RecordSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tabela_RecordSet, Expr_RecordSet)

                Expr_RecordSet = String.Empty

                If Tabela_RecordSet.RecordCount > 0 Then

                    AChecked = Tabela_RecordSet.Fields("X_OCULTA_PESQUISA").Value

                End If

                btn_Ocultar_Pesquisa.Checked = AChecked

                Tabela_RecordSet.Close()
                Tabela_RecordSet = Nothing

                MsgBox("CONFIGURAÇÃO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    Private Sub btn_Adiciona_Filtro_Click(sender As Object, e As EventArgs) Handles btn_Adiciona_Filtro.Click

        'USUAR.F006.V001.I024 - OK Módulo Usuário - Excluir filtro de pesquisa.

        If Not btn_Adiciona_Filtro.Checked Then

            ' Names are stored at the same index as their control in the panel, which leaves gaps
            ' of empty entries that the removal loop skips.
            Dim Controles_Apagar(100) As String

            For Indice_Controle As Integer = 0 To pnl_Filtros_Pesquisa.Controls.Count - 1

                For Indice_Coluna As Integer = 0 To dgv_Pesquisa.ColumnCount - 1

                    ' Mid from position 5 drops the four-character prefix. For example, "txt_NOME"
                    ' gives "NOME", which is then compared with each grid column name.
                    If Mid(pnl_Filtros_Pesquisa.Controls(Indice_Controle).Name, 5, Len(pnl_Filtros_Pesquisa.Controls(Indice_Controle).Name)) = dgv_Pesquisa.Columns(Indice_Coluna).Name Then

                        If Mid(pnl_Filtros_Pesquisa.Controls(Indice_Controle).Name, 1, 4) = "lab_" Then
                            ' The label and the text box of a matched column are both marked; any
                            ' other prefix with a matching suffix is left in place.
                            Controles_Apagar(Indice_Controle) = pnl_Filtros_Pesquisa.Controls(Indice_Controle).Name
                        ElseIf Mid(pnl_Filtros_Pesquisa.Controls(Indice_Controle).Name, 1, 4) = "txt_" Then
                            Controles_Apagar(Indice_Controle) = pnl_Filtros_Pesquisa.Controls(Indice_Controle).Name
                        End If

                    End If

                Next

            Next

            '   APAGA CONTROLES COM BASE NA LISTA
            For Indice As Integer = 0 To Controles_Apagar.Length - 1

                If Trim(Controles_Apagar(Indice)) <> "" Then
                    ' Each removed control, whether label or text box, shrinks the panel by one
                    ' search text box height before it is removed by name.
                    pnl_Filtros_Pesquisa.Size = New Size(pnl_Filtros_Pesquisa.Width, pnl_Filtros_Pesquisa.Height - txt_Texto_Pesquisa.Height)
                    ' Removal happens after the scan and by name, so taking controls out does not
                    ' shift the indexes the scan relied on.
                    pnl_Filtros_Pesquisa.Controls.RemoveByKey(Controles_Apagar(Indice))
                    Application.DoEvents()
                End If

            Next

        End If

    End Sub

    Private Sub btn_Colunas_Grid_Normal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Colunas_Grid_Normal.Click

        Try

            ' The description variable is cleared before and after the configuration form runs, so
            ' only a value set during that call can trigger the disposal below.
            Variaveis.txt_DescCampo = ""
            ' Here the key comes from Formulario_Pesquisa_Normal, but the disposal below still
            ' acts on Formulario_Pesquisa.
            Variaveis.frm_Nome = Formulario_Pesquisa_Normal.Name()

            '   LISTA TODAS AS COLUNAS DO FORMULÁRIO / TABELA
            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Usuarios_Configuracao_Grid)

            ' "X_CONFIGUROU" is the marker read back from the configuration step; any other value
            ' leaves the search form in place.
            If Variaveis.txt_DescCampo = "X_CONFIGUROU" Then

                If Not Formulario_Pesquisa Is Nothing Then
                    Formulario_Pesquisa.Dispose()
                End If

            End If

            Variaveis.txt_DescCampo = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    Private Sub btn_Colunas_Grid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Colunas_Grid.Click

        Try

            Variaveis.txt_DescCampo = ""
            Variaveis.frm_Nome = Formulario_Pesquisa.Name()
            '   LISTA TODAS AS COLUNAS DO FORMULÁRIO / TABELA

            If Variaveis.Nr_Configuracao_Colunas_Pesquisas = 1 Then

                Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Usuarios_Configuracao_Grid_Pesquisas)

            Else

                Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Usuarios_Configuracao_Pesquisas)

            End If

            ' As in the normal-grid handler, the search form is disposed only when the
            ' configuration step left the marker in the shared variable.
            If Variaveis.txt_DescCampo = "X_CONFIGUROU" Then

                If Not Formulario_Pesquisa Is Nothing Then
                    Formulario_Pesquisa.Dispose()
                End If

            End If

            Variaveis.txt_DescCampo = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

#End Region

End Module
