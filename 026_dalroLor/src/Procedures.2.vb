' Adds a column-configuration button to the toolstrips of a fixed list of forms, and reads each
' form's access permissions from the database. Get_Permissao_Usuario picks a group or user
' permission view, optionally narrowed by company and branch, and opens it into the caller's
' recordset. It marks the form's title as read-only when insert, delete and update are all denied.
' ValidarPermissoesAcessoUsuario runs that query through a temporary Form and decides access from
' the first returned row. Errors inside the two Subs go to Trata_Erros rather than being rethrown.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Net.Http.Headers
Imports nMivorio.ServicosBancarios.Interface
Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.Entities
Imports calviFen.DeclaracaoImportacao.ADI
Imports System.Security.Policy

Partial Public Module Procedures

    ''' <summary>
    ''' Forms whose Name is not in the list are left untouched. Only top-level controls are scanned,
    ''' so a toolstrip nested inside a panel is never found. The shared field
    ''' btn_Colunas_Grid_Normal is replaced for each matching strip, so afterwards it refers to the
    ''' button made for the last strip processed.
    ''' </summary>
    Private Sub Set_Botao_Configura_Coluna_Grid(ByVal Formulario As Form)

        Try
            ' The flag is never reset inside the loop, so once it is True it stays True for later
            ' strips. On a strip without the button, RemoveByKey simply finds no matching key.
            Dim X_BOTAO_ADICIONADO As Boolean = False

            Select Case Formulario.Name

                Case "frm_Consulta_Estoque",
                    "frm_Consulta_Estoque_Simplificado",
                    "frm_Notas_Faturamento_Itens",
                    "frm_Notas_Faturamento_Servicos",
                    "frm_Notas_Faturamento_Parcelas",
                    "frm_Outras_Notas_Itens",
                    "frm_Outras_Notas_Parcelas",
                    "frm_Orcamentos_Itens",
                    "frm_Orcamentos_Parcelas",
                    "frm_Orcamentos_Servicos",
                    "frm_Pedidos_Itens",
                    "frm_Pedidos_Parcelas",
                    "frm_Pedidos_Servicos",
                    "frm_Compras_Cotacao_Itens",
                    "frm_Compras_Ordem_Compra_Itens",
                    "frm_Compras_Ordem_Compra_Parcelas",
                    "frm_Compras_Solicitacao_Itens",
                    "frm_NotaFiscal_Entrada_Itens",
                    "frm_NotaFiscal_Entrada_Parcelas",
                    "frm_Pre_Venda_Itens",
                    "frm_Financeiro_Titulos_APagar_Parcelas",
                    "frm_Financeiro_Titulos_AReceber_Parcelas",
                    "frm_Financeiro_Cheques_Emitidos_Movimentacao",
                    "frm_Financeiro_Cheques_Recebidos_Movimentacao",
                    "frm_Pedidos_Balcao",
                    "frm_Pedidos_Rapido",
                    "frm_Ordem_Servico_Produtos",
                    "frm_Ordem_Servico_Materia_Prima",
                    "frm_Ordem_Servico_Servicos",
                    "frm_Requisicao_Itens",
                    "frm_Requisicao_Servicos",
                    "frm_Fracionamento_Entrada",
                    "frm_Fracionamento_Saida",
                    "frm_Historico_Materiais",
                    "frm_Historico_Clientes",
                    "frm_Historico_Fornecedor",
                    "frm_Financeiro_Boletos_Arquivo_Remessa",
                    "frm_Financeiro_Boletos_Arquivo_Retorno",
                    "frm_Grade_Tributaria_Itens",
                    "frm_Aviso_Estoque_Minimo",
                    "frm_NFe_Gerenciamento",
                    "frm_Financeiro_Conciliacao",
                    "frm_Financeiro_Conciliacao_Extrato_Manual",
                    "frm_Busca_Pedidos_Pendentes",
                    "frm_Ordem_Servico_Agrupamento",
                    "frm_Materiais_Contagem_Estoque_Itens",
                    "frm_Montagem_Cargas_Detalhamento",
                    "frm_Tabela_Precos_Itens",
                    "frm_Contratos_Gestao_Gerar_Nota_Fiscal",
                    "frm_Tabela_Precos_Manutencao",
                    "frm_Financeiro_Boletos_Impressao_Coletiva",
                    "frm_Financeiro_Agrupamento_Fatura",
                    "frm_Orcamentos_Balcao",
                    "frm_Busca_Orcamentos_Pendentes",
                    "frm_Materiais_Manutencao",
                    "frm_Agenda_Compromissos",
                    "frm_Materiais_Genericos",
                    "frm_Filial_Metas_Comissao",
                    "frm_Financeiro_Baixa_Titulos_Baixa",
                    "frm_Financeiro_Baixa_Titulos_Baixa_Multipla",
                    "frm_Importar_NFe_Produtos_Semelhantes",
                    "frm_Importa_Dados_Ultimos_Lancamentos",
                    "frm_Consulta_Estoque_Produtos_Orcamento_Simplificado",
                    "frm_Grade_Tributaria_Manutencao",
                    "frm_Busca_Ordem_Servico_Pendentes",
                    "frm_Contratos_Manutencao"

                    ' c is typed Object, so c.Items is resolved by late binding. The TypeName test
                    ' limits this to the two control types that expose Items.
                    For Each c As Object In Formulario.Controls

                        If TypeName(c) = "BindingNavigator" Or TypeName(c) = "ToolStrip" Then

                            Procedures.btn_Colunas_Grid_Normal = New ToolStripButton

                            With Procedures.btn_Colunas_Grid_Normal

                                .Name = "btn_Configura_Coluna_Grid"
                                .ToolTipText = "Configurar Visualização das Colunas"
                                ' The image comes by index from the main form's shared image list.
                                .Image = frm_Principal.img_Menus.Images(113)

                            End With

                            For B As Integer = 0 To c.Items.Count - 1

                                If c.Items(B).Name = "btn_Configura_Coluna_Grid" Then

                                    X_BOTAO_ADICIONADO = True

                                End If

                            Next

                            ' Removing any existing button before adding the new one means running
                            ' this again on the same form leaves one button, not two.
                            If X_BOTAO_ADICIONADO Then

                                c.Items.RemoveByKey("btn_Configura_Coluna_Grid")

                            End If

                            ' When configuration is not allowed, the earlier removal still
                            ' applies, so the strip ends with no button. The grid setup below runs
                            ' either way.
                            If Variaveis.X_Permitir_Configurar_Colunas Then

                                c.Items.Add(Procedures.btn_Colunas_Grid_Normal)

                            End If

                            ' This runs once per matching strip, so a form with two toolstrips has
                            ' its grids configured twice.
                            Procedures.Configura_Colunas_Grid_Normal(Formulario)

                        End If

                    Next

            End Select

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' TbPermissoes is ByRef and is always replaced with a new recordset. The caller receives that
    ''' object whether or not the query succeeds.
    ''' </summary>
    Public Sub Get_Permissao_Usuario(ByRef TbPermissoes As ADODB.Recordset, ByVal Formulario As Form)

        Try

            TbPermissoes = New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim X_FILTRO As String = ""
            Dim X_SQL As String = ""

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count instead of -1,
                ' and the checks below rely on that count.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then

                    ' Single quotes in the form name are doubled, so O'Brien becomes 'O''Brien'.
                    ' The group code is inserted unquoted, which IsNumeric has just vetted.
                    X_FILTRO = "(DS_NOMEFORM = '" & Formulario.Name.Replace("'", "''") & "') AND (CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ")"

                    If .State = 1 Then

                        .Close()

                    End If

                    If Not Variaveis.X_Permissoes_Usuario_por_Filial Then

                        X_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO WHERE " & X_FILTRO

                    Else

                        ' In per-branch mode the query switches to the _FILIAIS view. For example,
                        ' the filter becomes "(DS_NOMEFORM = 'frm_Pedidos_Itens') AND (CD_GRUPO =
                        ' 3) AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2)".
                        X_FILTRO = X_FILTRO & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

                        X_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO_FILIAIS WHERE " & X_FILTRO

                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, TbPermissoes, X_SQL)
                    X_SQL = String.Empty

                    ' Only the current first row is read. With no rows, the title stays as it was.
                    If .RecordCount > 0 Then

                        If TbPermissoes.Fields("X_INCLUIR").Value = False _
                        And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                        And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                            ' The suffix is added only if it is not already found after position
                            ' 0, so repeated calls do not stack it. A title that begins with the
                            ' suffix would still get a second copy.
                            If Formulario.Text.IndexOf(" - SOMENTE LEITURA") <= 0 Then

                                Formulario.Text = Formulario.Text & " - SOMENTE LEITURA"

                            End If

                        End If

                    End If

                Else

                    ' This path is taken when the group code is not numeric. Permissions are then
                    ' looked up per user instead, with the user code inserted unquoted.
                    X_FILTRO = "(DS_NOMEFORM = '" & Formulario.Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

                    If .State = 1 Then

                        .Close()

                    End If
                    If Not Variaveis.X_Permissoes_Usuario_por_Filial Then

                        X_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & X_FILTRO

                    Else

                        X_FILTRO = X_FILTRO & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

                        X_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS_FILIAIS WHERE " & X_FILTRO

                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, TbPermissoes, X_SQL)
                    X_SQL = String.Empty

                    If .RecordCount > 0 Then

                        If TbPermissoes.Fields("X_INCLUIR").Value = False _
                        And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                        And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                            If Formulario.Text.IndexOf(" - SOMENTE LEITURA") <= 0 Then

                                Formulario.Text = Formulario.Text & " - SOMENTE LEITURA"
                            End If

                        End If

                    End If

                End If

            End With

        Catch Ex As Exception

            ' After an exception the recordset may be left closed. ValidarPermissoesAcessoUsuario
            ' treats a closed recordset as refused access.
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a permission row exists and either grants X_ACESSO or the user code
    ''' is 0. When there is no row, Verifica_Modulo runs and the function then falls through to the
    ''' default False.
    ''' </summary>
    Public Function ValidarPermissoesAcessoUsuario(ByVal nomeFormulario As String, ByVal tituloFormulario As String, Optional ByVal codigoModulo As Integer = 0) As Boolean

        Dim TbPermissoes As New ADODB.Recordset

        ' This form is only a carrier for Name and Text. Any read-only suffix written to its title
        ' is discarded when it is disposed.
        Dim FormAcesso As New Form

        Try

        FormAcesso.Name = nomeFormulario
        FormAcesso.Text = tituloFormulario

        Procedures.Get_Permissao_Usuario(TbPermissoes, FormAcesso)

        ' State 1 is adStateOpen. A failed permission query leaves the recordset closed, so access is refused.
        If TbPermissoes.State <> 1 Then

            Return False

        End If

        ' No matching row hands the decision to Verifica_Modulo along with codigoModulo, which
        ' defaults to 0.
        If TbPermissoes.RecordCount = 0 Then

            Call Procedures.Verifica_Modulo(FormAcesso, codigoModulo)

        ElseIf TbPermissoes.Fields("X_ACESSO").Value = False AndAlso Variaveis.Codigo_Usuario <> 0 Then

            ' User code 0 skips this denial even when X_ACESSO is False, and reaches the Else
            ' branch, which returns True.
            MsgBox("USUÁRIO SEM PERMISSÃO DE ACESSO A ESSE PROGRAMA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            Return False

        Else

            Return True

        End If

        Finally

            ' Finally runs on every Return and on any exception. There is no Catch, so exceptions
            ' still reach the caller after the recordset is closed and the form disposed.
            Fechar_Recordset(TbPermissoes)

            FormAcesso.Dispose()

        End Try

    End Function


End Module
