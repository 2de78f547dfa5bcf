' Holds module-level procedures that check for items below minimum stock, open an export module
' with the current session's state, and move a sales order forward or back along the company's
' billing workflow. All of them read shared session globals such as Codigo_Empresa,
' Codigo_Usuario, CnBanco, CnBanco_Log and X_Database_Log, and report progress on frm_Principal's
' status bar, calling Application.DoEvents so the text repaints during blocking database calls.
' The two status procedures follow one path: find the order's current position in
' TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO, ask for confirmation, check the user's X_AVANCA_STATUS
' flag, update TBL_PEDIDOS, reread the description from SEL_PEDIDOS and, when the log database is
' available, write a before/after row to TBL_LOG. Each procedure catches exceptions and passes the
' message plus its own name to Trata_Erros, so the Boolean functions return False on any failure.
Imports ADODB
Imports System.Data
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports dalroLor.Funcoes
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Repositorio

Partial Public Module Procedures
    ''' <summary>
    ''' Opens the minimum-stock pending window through CentraBusca_Pendencias only when the stock
    ''' service's ExisteEstoqueMinimo is True; otherwise it does nothing.
    ''' </summary>
    Public Sub Verifica_Estoque_Minimo()
        Try
            ' The database context is resolved from the business layer's Ninject kernel rather
            ' than created here, so it must be bound in that kernel before this runs.
            Dim bancoContexto = Ninject.ResolutionExtensions.Get(Of Mivorio.Empresarial.BD.BancoContexto)(Mivorio.Empresarial.Negocios.IoC.Kernel)
            ' The service is scoped to the logged-in company, branch and user; the constructor
            ' also takes an origin, here ContasPagar.
            Dim estoqueServico = New Mivorio.Empresarial.Negocios.Estoque.EstoqueServico(bancoContexto, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, Codigo_Usuario, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.ContasPagar)

            If estoqueServico.ExisteEstoqueMinimo Then
                CentraBusca_Pendencias(frm_Principal, frm_Aviso_Estoque_Minimo)
            End If
        Catch ex As Exception
            ' Exceptions are not rethrown: Trata_Erros receives the message and this method's
            ' name, taken by reflection, so callers never see the failure.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens an export window by handing the main form's controls and the session's connections,
    ''' credentials and identifiers to a jalneMex.Conexao instance; Ds_Nome_Formulario becomes its
    ''' Tag_Exportacao and X_Abrir_Tela goes straight to Conectar.
    ''' </summary>
    Public Sub Get_Exportacao_Arquivos(Ds_Nome_Formulario As String, Optional X_Abrir_Tela As Boolean = True)
        Try
            ' DoEvents lets the status text paint before the object construction and connection
            ' below block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Janela."
            Application.DoEvents()

            ' Every property is assigned from the current session at call time; the
            ' DistribuirCentroCustoPlanoContasGerencial flag is queried from
            ' TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB for the current company inside this
            ' initializer, so an exception from that query ends the method before Conectar runs.
            Dim Cls_Conexao As New jalneMex.Conexao With
                                          {
                                          .Ds_Usuario = frm_Principal.st_Usuario.Text,
                                          .Ds_Periodo = frm_Principal.st_Periodo.Text,
                                          .Ds_UF = frm_Principal.st_UF.Text,
                                          .st_Status_Principal = frm_Principal.st_Status,
                                          .Tag_Exportacao = Ds_Nome_Formulario,
                                          .frm_Pai_Principal = frm_Principal,
                                          .CnBanco_Principal = CnBanco,
                                          .CnBanco_Log_Principal = CnBanco_Log,
                                          .X_Database_Log_Principal = X_Database_Log,
                                          .Codigo_Empresa_Principal = Codigo_Empresa,
                                          .Codigo_Filial_Principal = Codigo_Filial,
                                          .Codigo_Usuario_Principal = Codigo_Usuario,
                                          .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                                          .img_Menus_Principal = frm_Principal.img_Menus,
                                          .sta_Menu_Principal = frm_Principal.sta_Menu,
                                          .Menu_Principal = frm_Principal.menu,
                                          .Menu_Suspenso_Principal = frm_Principal.menu_Suspenso,
                                          .Loading_Principal = frm_Principal.Loading,
                                          .Ds_Endereco_WebService_Principal = Ds_Endereco_WebService,
                                          .Codigo_Empresa_Mivorio_Tributario_Principal = Codigo_Empresa_Mivorio_Tributario,
                                          .User_DB_Principal = User_Db,
                                          .Senha_DB_Principal = Senha_Db,
                                          .Ds_Database_Name_Principal = CnBanco.DefaultDatabase,
                                          .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
                                          .X_Permissoes_Usuario_por_Filial_Principal = X_Permissoes_Usuario_por_Filial,
                                          .Cod_Grupo_Usuario_Principal = Cod_Grupo_Usuario,
                                          .DistribuirCentroCustoPlanoContasGerencial = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL FROM TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB WHERE CD_EMPRESA = {Codigo_Empresa}", False, False),
                                          .Ds_Nome_Certificado_Principal = Ds_Nome_Certificado
                                          }

            ' Conectar receives the caller's flag, which defaults to True when the argument is
            ' omitted.
            Cls_Conexao.Conectar(X_Abrir_Tela)

            ' Reached only if Conectar returns without throwing; after an exception the status bar
            ' keeps the loading message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Advances the order one step along the company's billing workflow. Returns True only after
    ''' TBL_PEDIDOS is updated; each early exit (no workflow, already at the final step, declined
    ''' prompt, missing next step, blocking restriction, no permission) and any exception leave the
    ''' result at its default False. Ds_Status is the current status description, used only for the
    ''' log's previous-value column.
    ''' </summary>
    Public Function Atualiza_Status_Pedido(Cod_Pedido As Long, Cod_Status As Long,
                                           Ds_Status As String, Ds_Cliente As String,
                                           Ds_Form As String, X_Usa_Restricao As Boolean) As Boolean
        Try
            ' A company with no workflow rows cannot advance statuses, so the function returns
            ' False without any message.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                           "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Exit Function

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Status de Pedido."
            Application.DoEvents()

            ' CD_ITEM is the position of the order's current status within the company's workflow.
            Dim Cod_Item_Atual As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                "", "CD_ITEM",
                                                                "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                                "CD_EMPRESA = " & Codigo_Empresa &
                                                                " AND CD_STATUS  = " & Cod_Status, "", "")

            ' A status that is not in the workflow is treated as position 0, so the next step
            ' looked up below is item 1.
            If Not IsNumeric(Cod_Item_Atual) Then Cod_Item_Atual = "0"

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Pedido."
            Application.DoEvents()

            ' The last position an order may be advanced from is the row count minus one, assuming
            ' items are numbered consecutively from 1; e.g. 5 workflow rows give final item 4, and
            ' an order at item 4 is stopped below with the ready-for-billing message. The Integer
            ' result is stored as a String.
            Dim Cod_Item_Final As String = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                       "CD_EMPRESA = " & Codigo_Empresa) - 1
            ' With a single workflow row the count gives 0, which is raised to 1 so an order at
            ' item 1 is still recognised as final.
            If Cod_Item_Final = "0" Then
                Cod_Item_Final = "1"
            End If

            ' Tela_Pedidos decides which order form name is written to the log; if the
            ' configuration has no table or no row it stays 0, which maps to frm_Pedidos.
            Dim Tela_Ds_Pedidos As New DataSet
            Tela_Ds_Pedidos = Get_Configuracoes_Pedidos()
            Dim Tela_Pedidos As Integer
            If Tela_Ds_Pedidos.Tables.Count > 0 Then
                If Tela_Ds_Pedidos.Tables(0).Rows.Count > 0 Then
                    Tela_Pedidos = Tela_Ds_Pedidos.Tables(0).Rows(0)("NR_TELA_PEDIDO_PENDENTE_ABRIR")
                End If
            End If

            ' Both sides are converted with CDbl so the comparison is numeric rather than a string
            ' comparison of the two Strings.
            If CDbl(Cod_Item_Atual) = CDbl(Cod_Item_Final) Then
                MsgBox("O Pedido atual está Pronto para Faturamento." & vbNewLine &
                       "Não é Possível Alterar o seu Status." & vbNewLine &
                       "Clique no Botão Faturar para Continuar o Processo.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Else
                ' Answering No exits with False before anything about the next step is read or
                ' written.
                If MsgBox("Confirma Atualizar Status do Pedido Nr.: " & Cod_Pedido & "?" & vbNewLine & vbNewLine &
                          "CLIENTE: " & Ds_Cliente, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Function

                'Verificando Proximo Status
                frm_Principal.st_Status.Text = "Aguarde... Buscando Próximo Status do Fluxograma."
                Application.DoEvents()

                ' Cod_Item_Atual + 1 is evaluated before the & concatenation and the String
                ' operand is converted to a number, so position "3" yields the filter CD_ITEM = 4.
                Dim Cod_Proximo_Status As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                        "", "CD_STATUS",
                                                                        "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                                         "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & Cod_Item_Atual + 1, "", "")
                ' A non-numeric result means no workflow row exists at the next position, so the
                ' order cannot move.
                If IsNumeric(Cod_Proximo_Status) Then
                    ' The target status's X_RESTRICAO flag in TBL_STATUS_GLOBAL is converted to
                    ' Boolean; restrictions are checked only when both that flag and the caller's
                    ' X_Usa_Restricao are True.
                    If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                          "", "X_RESTRICAO",
                                          "TBL_STATUS_GLOBAL",
                                          "CD_STATUS = " & Cod_Proximo_Status, "", "") Then
                        'Verificando Restrição
                        If X_Usa_Restricao Then
                            ' frm_Chamou is set before Get_Restricoes_Pedido so the shared
                            ' variable names the calling form plus "_Restricao"; a True result
                            ' from the check stops the advance with False.
                            frm_Chamou = Ds_Form & "_Restricao"
                            If Get_Restricoes_Pedido(Cod_Pedido) Then Exit Function
                        End If
                    End If
                Else
                    ' Shown when the next position has no status; the function returns False.
                    MsgBox("NÃO FOI POSSÍVEL ATUALIZAR O STATUS DO PEDIDO!", vbExclamation, My.Application.Info.Title)
                    Exit Function
                End If

                'Verificando se Usuário pode Alterar Status Atual
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Usuário pode Alterar Status [" & Cod_Status & "]."
                Application.DoEvents()

                ' Permission is checked against the order's current status, not the target one,
                ' for the logged-in user.
                Dim x_Pode_Alterar As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                        "", "X_AVANCA_STATUS",
                                                                        "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO",
                                                                        "CD_CODUSUARIO = " & Codigo_Usuario & " AND CD_STATUS = " & Cod_Status, "", "")

                ' A missing row gives an empty string, which becomes the text "False" so the
                ' Boolean test below treats it as no permission.
                If Trim(x_Pode_Alterar) = "" Then x_Pode_Alterar = False

                ' The String flag is converted implicitly to Boolean for this test.
                If Not x_Pode_Alterar Then
                    MsgBox("STATUS NÃO PODE SER ALTERADO/AVANÇADO DE ACORDO COM AS CONFIGURAÇÕES DO USUÁRIO!", vbExclamation, My.Application.Info.Title)
                    Exit Function
                End If

                'Atualizando Status do Pedido
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido."
                Application.DoEvents()

                ' The update is sent before the description lookup and log insert, so an exception
                ' in those later steps leaves the order at the new status with no log row while
                ' the function returns False.
                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Cod_Proximo_Status & " WHERE CD_PEDIDO = " & Cod_Pedido)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status do Pedido."
                Application.DoEvents()

                ' The description is reread from SEL_PEDIDOS after the update so the message and
                ' log show the stored new status.
                Dim Novo_Status As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                                "DS_STATUS", "SEL_PEDIDOS",
                                                                "CD_PEDIDO = " & Cod_Pedido, "", "")

                ' Without the log database the user is only warned; the update stands and the
                ' function still returns True.
                If Not X_Database_Log Then
                    MsgBox("Banco de Dados de Log não Localizado!" & vbNewLine &
                           "[Contate o Administrador do Sistema].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Else
                    'Verificando o Código do Formulário
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                    Application.DoEvents()

                    Dim Cod_Formulario As String = ""

                    Dim Ds_Form_Pedido As String = String.Empty
                    ' Maps the configured screen number to the form whose TBL_FORMULARIOS entry
                    ' identifies the log row; any value other than 0, 1 or 2 leaves the name
                    ' empty.
                    Select Case Tela_Pedidos
                        Case 0 : Ds_Form_Pedido = "frm_Pedidos"
                        Case 1 : Ds_Form_Pedido = "frm_Pedidos_Balcao"
                        Case 2 : Ds_Form_Pedido = "frm_Pedidos_Rapido"
                    End Select

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                    Application.DoEvents()

                    ' The form name comes only from the fixed literals in the Select above, so it
                    ' is concatenated into the filter without doubling quotes.
                    Cod_Formulario = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                        "CD_FORMULARIO",
                                                        "TBL_FORMULARIOS",
                                                        "DS_NOMEFORM = '" & Ds_Form_Pedido & "'", "", "")

                    ' If the form is not registered, no log row is written, but success is still
                    ' reported and True returned.
                    If IsNumeric(Cod_Formulario) Then
                        'Gravando Log de Alterações
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                        Application.DoEvents()

                        ' Records the new and previous status as "code - description", doubling
                        ' single quotes in those texts and in the login so they stay valid SQL
                        ' string literals; DT_LOG is filled by the server's GETDATE().
                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG (" &
                                            "    CD_USUARIO,             CD_CHAVE_TABELA,    CD_FORMULARIO,           DS_FORMULARIO,        DS_NOMEFORM,             DS_DATABASE_LOG, DT_LOG,       DS_CAMPO,   DS_DADOS_ATUAIS,                                                        DS_DADOS_ANTERIORES,                  DS_TABELA,         DS_LOGIN)" &
                                            "VALUES                  (" & Codigo_Usuario & ", " & Cod_Pedido & ", " & Cod_Formulario & ", '" & Ds_Form_Pedido & "',  'Emissão de Pedidos', '" & CnBanco.DefaultDatabase & "', GETDATE(), 'txt_Status', '" & Replace(Cod_Proximo_Status & " - " & Novo_Status, "'", "''") & "', '" & Replace(Cod_Status & " - " & Ds_Status, "'", "''") & "', 'TBL_PEDIDOS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                    End If
                End If

                MsgBox("Status do Pedido Atualizado com Sucesso." & vbNewLine &
                       "Status Atual: " & Novo_Status, vbInformation + vbOKOnly, My.Application.Info.Title)

                Return True
            End If
        Catch ex As Exception
            ' Any exception, including one raised after the UPDATE, is reported here and the
            ' function returns False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Moves the order back to the status at workflow position 1, not to the previous position;
    ''' e.g. an order at item 4 returns straight to item 1's status. Returns True after the update,
    ''' False on any refusal or exception. No restriction check is made, so Ds_Form and
    ''' X_Usa_Restricao are not read.
    ''' </summary>
    Public Function Voltar_Status_Pedido(Cod_Pedido As Long, Cod_Status As Long,
                                            Ds_Status As String, Ds_Cliente As String,
                                         Ds_Form As String, X_Usa_Restricao As Boolean) As Boolean
        Try
            ' No workflow rows for the company returns False without a message.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                           "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Exit Function

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Status de Pedido."
            Application.DoEvents()

            Dim Cod_Item_Atual As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                "", "CD_ITEM",
                                                                "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                                "CD_EMPRESA = " & Codigo_Empresa &
                                                                " AND CD_STATUS  = " & Cod_Status, "", "")

            ' Cod_Item_Atual is a String, so 0 is stored as "0" and the <= 1 comparison below
            ' converts it back to a number.
            If Not IsNumeric(Cod_Item_Atual) Then Cod_Item_Atual = 0

            ' Orders already at the first step, or whose status is outside the workflow (position
            ' 0), cannot go back.
            If Cod_Item_Atual <= 1 Then
                MsgBox("Não é Possível Voltar o Status do Pedido Atual!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Pedido."
            Application.DoEvents()

            ' Filters on CD_ITEM = 1, so when that row exists the result is "1"; despite its name,
            ' Cod_Item_Final holds the target position here, not the last one.
            Dim Cod_Item_Final As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                                        "CD_ITEM",
                                                                        "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                                         "CD_EMPRESA = " & Codigo_Empresa &
                                                                         " AND CD_ITEM  = 1", "", "")
            ' Without a first-position row the target position still defaults to 1.
            If Not IsNumeric(Cod_Item_Final) Then Cod_Item_Final = 1

            Dim Tela_Ds_Pedidos As New DataSet
            Tela_Ds_Pedidos = Get_Configuracoes_Pedidos()
            Dim Tela_Pedidos As Integer
            If Tela_Ds_Pedidos.Tables.Count > 0 Then
                If Tela_Ds_Pedidos.Tables(0).Rows.Count > 0 Then
                    Tela_Pedidos = Tela_Ds_Pedidos.Tables(0).Rows(0)("NR_TELA_PEDIDO_PENDENTE_ABRIR")
                End If
            End If

            ' The Else branch reports an error and returns False when the target position is not
            ' positive.
            If Cod_Item_Final > 0 Then

                ' Declining exits with False before the permission check or update.
                If MsgBox("Confirma Voltar Status do Pedido Nr.: " & Cod_Pedido & "?" & vbNewLine & vbNewLine &
                          "CLIENTE: " & Ds_Cliente, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Function

                'Verificando se Usuário pode Alterar Status Atual
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Usuário pode Alterar Status [" & Cod_Status & "]."
                Application.DoEvents()

                ' Uses the same X_AVANCA_STATUS flag as advancing, for the current status and
                ' user; a blank result becomes "False" on the next line and blocks the change.
                Dim x_Pode_Alterar As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                                    "X_AVANCA_STATUS",
                                                                    "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO",
                                                                    "CD_CODUSUARIO = " & Codigo_Usuario & " AND CD_STATUS = " & Cod_Status, "", "")

                If Trim(x_Pode_Alterar) = "" Then x_Pode_Alterar = False

                If Not x_Pode_Alterar Then
                    MsgBox("STATUS NÃO PODE SER ALTERADO/RETORNADO DE ACORDO COM AS CONFIGURAÇÕES DO USUÁRIO!", vbExclamation, My.Application.Info.Title)
                    Exit Function
                End If

                'Atualizando Status do Pedido
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido."
                Application.DoEvents()

                'Verificando Proximo Status
                Dim Cod_Proximo_Status As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                                            "CD_STATUS",
                                                                            "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                                             "CD_EMPRESA = " & Codigo_Empresa &
                                                                             " AND CD_ITEM  = " & CDbl(Cod_Item_Final), "", "")

                ' Cod_Proximo_Status is the first position's CD_STATUS, looked up just above, and
                ' is placed in the UPDATE as read.
                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Cod_Proximo_Status & " WHERE CD_PEDIDO = " & Cod_Pedido)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status do Pedido."
                Application.DoEvents()

                ' Reread after the update so the message and log show the restored status's stored
                ' description.
                Dim Novo_Status As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                                "DS_STATUS", "SEL_PEDIDOS",
                                                                "CD_PEDIDO = " & Cod_Pedido, "", "")

                ' As in the advance, a missing log database only warns; the update stands and True
                ' is returned.
                If Not X_Database_Log Then
                    MsgBox("Banco de Dados de Log não Localizado!" & vbNewLine &
                           "[Contate o Administrador do Sistema].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Else
                    'Gravando Lote de Alterações
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Lote de Alterações."
                    Application.DoEvents()

                    Dim Cod_Formulario As String = ""

                    Dim Ds_Form_Pedido As String = String.Empty
                    ' Same screen-to-form mapping as the advance; 0 is also the value when the
                    ' configuration has no row.
                    Select Case Tela_Pedidos
                        Case 0 : Ds_Form_Pedido = "frm_Pedidos"
                        Case 1 : Ds_Form_Pedido = "frm_Pedidos_Balcao"
                        Case 2 : Ds_Form_Pedido = "frm_Pedidos_Rapido"
                    End Select

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                    Application.DoEvents()

                    Cod_Formulario = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "",
                                                        "CD_FORMULARIO",
                                                        "TBL_FORMULARIOS",
                                                        "DS_NOMEFORM = '" & Ds_Form_Pedido & "'", "", "")

                    If IsNumeric(Cod_Formulario) Then
                        'Gravando Log de Alterações
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                        Application.DoEvents()

                        ' DS_DADOS_ATUAIS holds the restored first-step status and
                        ' DS_DADOS_ANTERIORES the status the order left, with single quotes
                        ' doubled.
                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG (" &
                                            "    CD_USUARIO,             CD_CHAVE_TABELA,    CD_FORMULARIO,       DS_FORMULARIO,            DS_NOMEFORM,             DS_DATABASE_LOG,               DT_LOG,     DS_CAMPO,        DS_DADOS_ATUAIS,                                          DS_DADOS_ANTERIORES,                  DS_TABELA,         DS_LOGIN)" &
                                            "VALUES                  (" & Codigo_Usuario & ", " & Cod_Pedido & ", " & Cod_Formulario & ", '" & Ds_Form_Pedido & "',            'Emissão de Pedidos', '" & CnBanco.DefaultDatabase & "', GETDATE(), 'txt_Status', '" & Replace(Cod_Proximo_Status & " - " & Novo_Status, "'", "''") & "', '" & Replace(Cod_Status & " - " & Ds_Status, "'", "''") & "', 'TBL_PEDIDOS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                    End If
                End If

                MsgBox("Status do Pedido Atualizado com Sucesso." & vbNewLine &
                       "Status Atual: " & Novo_Status, vbInformation + vbOKOnly, My.Application.Info.Title)

                Return True
            Else
                MsgBox("NÃO FOI POSSÍVEL ATUALIZAR O STATUS DO PEDIDO!", vbExclamation, My.Application.Info.Title)
                Return False
            End If
        Catch ex As Exception
            ' Exceptions end here and the function returns its default False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function
End Module
