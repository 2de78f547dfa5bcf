Imports MRG.Controls.UI

''' <summary>
''' What the host program hands this library before it opens one of the library's screens: the
''' session (user, company, branch, permissions mode), its open connections and the controls of its
''' main window. Conectar copies them into Variaveis, where every procedure of the library reads
''' them, loads the user's shortcut keys and opens the screen named in Tag_Exportacao.
''' </summary>
Public Class Conexao

    Public Property Ds_Usuario As String
    Public Property Ds_Periodo As String
    Public Property Ds_UF As String
    Public Property Tag_Exportacao As String
    Public Property st_Status_Principal As ToolStripStatusLabel
    Public Property frm_Pai_Principal As Form
    Public Property CnBanco_Principal As ADODB.Connection
    Public Property CnBanco_Log_Principal As ADODB.Connection
    Public Property X_Database_Log_Principal As Boolean
    Public Property Codigo_Empresa_Principal As Int64
    Public Property Codigo_Filial_Principal As Int64
    Public Property Codigo_Usuario_Principal As Int64
    Public Property ErrorProvider_Principal As ErrorProvider
    Public Property img_Menus_Principal As ImageList
    Public Property sta_Menu_Principal As StatusStrip
    Public Property Menu_Principal As MenuStrip
    Public Property Menu_Suspenso_Principal As ToolStrip
    Public Property Loading_Principal As LoadingCircleToolStripMenuItem
    Public Property Ds_Endereco_WebService_Principal As String
    Public Property Codigo_Empresa_Mivorio_Tributario_Principal As Int64
    Public Property User_DB_Principal As String
    Public Property Senha_DB_Principal As String
    Public Property Ds_Database_Name_Principal As String
    Public Property Ds_Server_Name_Principal As String
    Public Property X_Permissoes_Usuario_por_Filial_Principal As Boolean
    Public Property Cod_Grupo_Usuario_Principal As String
    Public Property Ds_Nome_Certificado_Principal As String

    ''' <summary>
    ''' With X_Abrir_Tela False only the session is handed over, so that the library's procedures
    ''' can be called directly afterwards.
    ''' </summary>
    Public Sub Conectar(Optional ByVal X_Abrir_Tela As Boolean = True)

        Variaveis.st_Status = st_Status_Principal
        Variaveis.frm_Pai = frm_Pai_Principal
        Variaveis.CnBanco = CnBanco_Principal
        Variaveis.CnBanco_Log = CnBanco_Log_Principal
        Variaveis.X_Database_Log = X_Database_Log_Principal
        Variaveis.Codigo_Empresa = Codigo_Empresa_Principal
        Variaveis.Codigo_Filial = Codigo_Filial_Principal
        Variaveis.Codigo_Usuario = Codigo_Usuario_Principal
        Variaveis.ErrorProvider = ErrorProvider_Principal
        Variaveis.img_Menus = img_Menus_Principal
        Variaveis.sta_Menu = sta_Menu_Principal
        Variaveis.Menu = Menu_Principal
        Variaveis.Menu_Suspenso = Menu_Suspenso_Principal
        Variaveis.Loading = Loading_Principal
        Variaveis.Ds_Endereco_WebService = Ds_Endereco_WebService_Principal
        Variaveis.Codigo_Empresa_Mivorio_Tributario = Codigo_Empresa_Mivorio_Tributario_Principal
        Variaveis.User_DB = User_DB_Principal
        Variaveis.Senha_DB = Senha_DB_Principal
        Variaveis.Ds_Database_Name = Ds_Database_Name_Principal
        Variaveis.Ds_Server_Name = Ds_Server_Name_Principal
        Variaveis.X_Permissoes_Usuario_por_Filial = X_Permissoes_Usuario_por_Filial_Principal
        Variaveis.Cod_Grupo_Usuario = Cod_Grupo_Usuario_Principal & ""
        Variaveis.Ds_Nome_Certificado = Ds_Nome_Certificado_Principal

        Funcoes.Carrega_Teclas_Usuario(CInt(Codigo_Usuario_Principal))

        If Not X_Abrir_Tela Then Exit Sub

        ' The screen is looked up by its class name among this library's forms.
        Dim Tipo_Tela As Type = GetType(Conexao).Assembly.GetType("External." & Tag_Exportacao, False, True)
        If Tipo_Tela Is Nothing OrElse Not GetType(Form).IsAssignableFrom(Tipo_Tela) Then
            MsgBox("PROGRAMA NÃO ENCONTRADO." & vbNewLine & vbNewLine & "Nome do Programa: " & Tag_Exportacao, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        Procedures.CentraMDIFilho(frm_Pai_Principal, CType(Activator.CreateInstance(Tipo_Tela), Form))

    End Sub

End Class
