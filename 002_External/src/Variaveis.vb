' Holds the application-wide session state shared by every module: UI handles for the active
' screen, the logged-in user's company and branch codes, ADO connections, licensing and behaviour
' flags, and working values passed between screens. Procedures reads several of these directly, so
' they must be set before it is called. st_Status is declared but not created here, and CnBanco is
' created but not opened here.
Imports MRG.Controls.UI
Imports System.Windows.Forms.Screen
Imports System.Net

Public Module Variaveis

    Public sta_Menu As New StatusStrip               'Menu que Pertencera a Tela
    Public frm_Pai As Form                           'Tela Corrente Ativa
    Public Menu As New MenuStrip                     'Menu que Pertencera a Tela
    Public Menu_Suspenso As New ToolStrip            'Menu Rapido da Tela
    Public img_Menus As ImageList
    ''' <summary>
    ''' This label stays Nothing until the host screen assigns it, and procedures write progress
    ''' text to its Text property, so it must be assigned first.
    ''' </summary>
    Public st_Status As ToolStripStatusLabel
    Public Loading As LoadingCircleToolStripMenuItem
    Public ErrorProvider As ErrorProvider
    Public ProgressBar As ProgressBar
    Public frm_Nome As String
    Public frm_Chamou As String
    Public frm_Chamou_Relatorio As String
    Public txt_DescCampo As String
    Public Ds_Tabela As String
    Public Ds_View As String
    Public Ds_OrderBy As String
    Public Ds_Origem_Nota_Devolucao As String
    Public Cod_Empresa_Pedido_Web As Long = 0
    Public Cod_Faturamento As Long
    Public Codigo_Pesquisado As Int64
    ''' <summary>
    ''' This value is matched against CD_CODUSUARIO in permission queries and inserts, and code 0 is
    ''' the user that Verifica_Modulo grants full rights to.
    ''' </summary>
    Public Codigo_Usuario As Int64
    ''' <summary>
    ''' Together with Codigo_Filial, this narrows permission lookups and the user-0 grant when
    ''' per-branch permissions are on.
    ''' </summary>
    Public Codigo_Empresa As Int64
    Public Codigo_Filial As Int64
    Public Codigo_Usuario_Vendedor As Int64
    Public Codigo_Empresa_Mivorio_Tributario As Int64
    Public X_PDV As Boolean

    Public Dt_Servidor As String
    Public Ds_Nome_Arquivo As String
    Public Ds_Caminho_Arquivo As String
    Public Dt_Inventario_Sugestao As String = String.Empty
    Public Dt_Inventario As String
    Public Dt_Inicial As String
    Public Dt_Final As String
    Public Codigo_Impressora As String

    Public Conexao_PDV As Conexao
    '** Grava Chave de acesso
    Public Nr_Erros_Login As Int64 = 0
    Public X_Login_Sistema As Boolean = False
    Public X_Nfe_Licenca As String                    '** Controla/Verifica se A Empresa Possui Licença do NFe
    Public X_Cte_Licenca As String                    '** Controla/Verifica se A Empresa Possui Licença do CTe
    Public X_Nfse_Licenca As String                   '** Controla/Verifica se A Empresa Possui Licença do NFSe
    Public X_Metodo As Boolean
    Public X_WebService As Boolean
    Public X_WebService_Personalizacao As String
    ''' <summary>
    ''' This stays empty when the user has no group, and any numeric text switches permission
    ''' handling from user tables to group tables.
    ''' </summary>
    Public Cod_Grupo_Usuario As String = ""
    ''' <summary>
    ''' This is off by default, and when True every permission read and write uses the _FILIAIS
    ''' tables scoped by company and branch.
    ''' </summary>
    Public X_Permissoes_Usuario_por_Filial As Boolean = False

    Public X_Faturar_Automaticamente As Boolean = False
    Public X_Imprimir_Boleto_Faturamento_Rapido As Boolean = False
    Public X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE As Boolean = False
    Public Ds_Impressora_Padrao As String = ""
    Public CodTkWs As String = "YOUR_WEBSERVICE_TOKEN"

    Public Cd_Novo As Int32
    Public Cd_Editar As Int32
    Public Cd_Excluir As Int32
    Public Cd_Pesquisar As Int32
    Public Cd_Imprimir As Int32
    Public Cd_Salvar As Int32
    Public Cd_Cancelar As Int32
    Public Cd_Ajuda As Int32
    Public Cd_InfoTab As Int32
    Public Cd_Sair As Int32
    Public Cd_Campo_Pesq As Int32
    Public Codigo_Campo As Int32
    ''' <summary>
    ''' This is the main connection used by every permission query and insert, and it is created
    ''' with the module but not opened in it.
    ''' </summary>
    Public CnBanco As New ADODB.Connection
    Public CnBanco_PedidosWeb As New ADODB.Connection
    Public CnBanco_Log As New ADODB.Connection
    Public User_DB As String
    Public Senha_DB As String
    Public Imp_Estilo As Byte    '                                        '** Variaveis Globais Sobre A Impressão de Uma DataGridView
    Public Imp_Destino As Byte
    Public Nr_Zoom As String
    Public X_UsuarioADM As Byte
    Public X_Autorizou_Credito As Boolean
    Public X_Database_Log As Boolean
    Public Ds_Nome_Arquivo_Log As String
    Public Ds_Nome_Certificado As String
    Public Ds_Codigo_Cidade_NFSE As String
    Public Ds_Server_Name As String
    Public Ds_Database_Name As String
    Public Ds_Endereco_WebService As String
    Public Ds_Formula_Relatorio As String
    Public X_Solicitar_Senha_Internet_Proxy As Boolean = True
    Public Proxy As WebProxy


End Module
