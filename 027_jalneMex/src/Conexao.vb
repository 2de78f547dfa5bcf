Imports System.Net

''' <summary>
''' What the host program hands this library: its connections, session codes and main-form
''' controls. Conectar copies them into Variaveis and opens the screen named in Tag_Exportacao.
''' </summary>
Public Class Conexao

    Public Property Ds_Usuario As String
    Public Property Ds_Periodo As String
    Public Property Ds_UF As String
    Public Property Tag_Exportacao As String = ""
    Public Property st_Status_Principal As ToolStripStatusLabel
    Public Property frm_Pai_Principal As Form
    Public Property frm_Chamou_Principal As String
    Public Property CnBanco_Principal As ADODB.Connection
    Public Property CnBanco_Log_Principal As ADODB.Connection
    Public Property X_Database_Log_Principal As Boolean
    Public Property Codigo_Empresa_Principal As Int64
    Public Property Codigo_Filial_Principal As Int64
    Public Property Codigo_Usuario_Principal As Int64
    Public Property Cod_Grupo_Usuario_Principal As String = ""
    Public Property X_Permissoes_Usuario_por_Filial_Principal As Boolean
    Public Property ErrorProvider_Principal As ErrorProvider
    Public Property img_Menus_Principal As ImageList
    Public Property sta_Menu_Principal As StatusStrip
    Public Property Menu_Principal As MenuStrip
    Public Property Menu_Suspenso_Principal As ToolStrip
    Public Property Loading_Principal As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Public Property User_DB_Principal As String
    Public Property Senha_DB_Principal As String
    Public Property Ds_Database_Name_Principal As String
    Public Property Ds_Server_Name_Principal As String
    Public Property Ds_Endereco_WebService_Principal As String
    Public Property Codigo_Empresa_Mivorio_Tributario_Principal As Int64
    Public Property Ds_Nome_Certificado_Principal As String
    Public Property Ds_Impressora_Padrao_Principal As String
    Public Property Proxy_Principal As WebProxy
    Public Property X_PDV_Principal As Boolean
    Public Property X_Faturar_Automaticamente_Principal As Boolean
    Public Property X_Imprimir_Boleto_Faturamento_Rapido_Principal As Boolean
    Public Property X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal As Boolean
    Public Property DistribuirCentroCustoPlanoContasGerencial As Boolean

    ''' <summary>
    ''' Makes the host's session current in this library and, when X_Abrir_Tela is set, opens the
    ''' screen named in Tag_Exportacao as a child of frm_Pai_Principal. An empty or unknown name
    ''' opens nothing.
    ''' </summary>
    Public Sub Conectar(Optional X_Abrir_Tela As Boolean = True)
        My.Forms.frm_Principal.st_Usuario.Text = Ds_Usuario
        My.Forms.frm_Principal.st_Periodo.Text = Ds_Periodo
        My.Forms.frm_Principal.st_UF.Text = Ds_UF
        Variaveis.st_Status = If(st_Status_Principal, New ToolStripStatusLabel)
        Variaveis.frm_Pai = frm_Pai_Principal
        If CnBanco_Principal IsNot Nothing Then Variaveis.CnBanco = CnBanco_Principal
        Variaveis.Codigo_Empresa = Codigo_Empresa_Principal
        Variaveis.Codigo_Filial = Codigo_Filial_Principal
        Variaveis.Codigo_Usuario = Codigo_Usuario_Principal
        Variaveis.ErrorProvider = If(ErrorProvider_Principal, New ErrorProvider)
        Variaveis.img_Menus = img_Menus_Principal
        If sta_Menu_Principal IsNot Nothing Then Variaveis.sta_Menu = sta_Menu_Principal
        If Menu_Principal IsNot Nothing Then Variaveis.Menu = Menu_Principal
        If Menu_Suspenso_Principal IsNot Nothing Then Variaveis.Menu_Suspenso = Menu_Suspenso_Principal
        Variaveis.Loading = Loading_Principal

        If X_Abrir_Tela Then Abrir_Tela(Tag_Exportacao)
    End Sub

    ''' <summary>
    ''' Finds the form class of this library, or else of the host (in frm_Pai_Principal's assembly
    ''' and namespace), whose name is Ds_Nome_Formulario and shows it, as an MDI child when the
    ''' host's main form is an MDI container.
    ''' </summary>
    Private Sub Abrir_Tela(Ds_Nome_Formulario As String)
        If String.IsNullOrWhiteSpace(Ds_Nome_Formulario) Then Exit Sub

        Dim Tipo_Principal As Type = frm_Pai_Principal?.GetType().Assembly.GetType(frm_Pai_Principal.GetType().Namespace & "." & Ds_Nome_Formulario, False, True)
        Dim Tipo As Type = GetType(Conexao).Assembly.GetTypes().Append(Tipo_Principal).FirstOrDefault(
            Function(t) t IsNot Nothing AndAlso GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso
                        String.Equals(t.Name, Ds_Nome_Formulario, StringComparison.OrdinalIgnoreCase))
        If Tipo Is Nothing Then Exit Sub

        Dim Tela As Form = CType(Activator.CreateInstance(Tipo), Form)
        If frm_Pai_Principal IsNot Nothing AndAlso frm_Pai_Principal.IsMdiContainer Then
            Tela.MdiParent = frm_Pai_Principal
        End If
        Tela.Show()
    End Sub

End Class
