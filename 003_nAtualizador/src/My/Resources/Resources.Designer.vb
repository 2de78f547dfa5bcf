Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("nAtualizador.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        '''<summary>Escolha a opção para a Atualização</summary>
        Friend ReadOnly Property A_Mensagem_0005() As String
            Get
                Return ResourceManager.GetString("A_Mensagem_0005", resourceCulture)
            End Get
        End Property

        '''<summary>Não foram informados parâmetros de Rede Local</summary>
        Friend ReadOnly Property A_Menssagem_0001() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0001", resourceCulture)
            End Get
        End Property

        '''<summary>Não foram informados parâmetros do Proxy</summary>
        Friend ReadOnly Property A_Menssagem_0014() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0014", resourceCulture)
            End Get
        End Property

        '''<summary>Baixando a última versão do Atualizador</summary>
        Friend ReadOnly Property A_Menssagem_0018() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0018", resourceCulture)
            End Get
        End Property

        '''<summary>Guardando cópia do Atualizador atual</summary>
        Friend ReadOnly Property A_Menssagem_0019() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0019", resourceCulture)
            End Get
        End Property

        '''<summary>Iniciando download</summary>
        Friend ReadOnly Property A_Menssagem_0020() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0020", resourceCulture)
            End Get
        End Property

        '''<summary>Você realmente deseja atualizar para a última versão do Atualizador?</summary>
        Friend ReadOnly Property A_Menssagem_0021() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0021", resourceCulture)
            End Get
        End Property

        '''<summary>Conectando ao servidor de atualização</summary>
        Friend ReadOnly Property A_Menssagem_0022() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0022", resourceCulture)
            End Get
        End Property

        '''<summary>Rede não disponível</summary>
        Friend ReadOnly Property A_Menssagem_0023() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0023", resourceCulture)
            End Get
        End Property

        '''<summary>Iniciando processo de Atualização</summary>
        Friend ReadOnly Property A_Menssagem_0024() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0024", resourceCulture)
            End Get
        End Property

        '''<summary>Atualizador encontrado na Rede Local</summary>
        Friend ReadOnly Property A_Menssagem_0025() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0025", resourceCulture)
            End Get
        End Property

        '''<summary>Não foram informados parâmetros de Rede Local. Entre em contato com o Suporte</summary>
        Friend ReadOnly Property A_Menssagem_0026() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0026", resourceCulture)
            End Get
        End Property

        '''<summary>Reiniciando o Atualizador</summary>
        Friend ReadOnly Property A_Menssagem_0029() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0029", resourceCulture)
            End Get
        End Property

        '''<summary>Cópia da última versão do Atualizador realizada</summary>
        Friend ReadOnly Property A_Menssagem_0034() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0034", resourceCulture)
            End Get
        End Property

        '''<summary>Baixando o Atualizador</summary>
        Friend ReadOnly Property A_Menssagem_0035() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0035", resourceCulture)
            End Get
        End Property

        '''<summary>Transferindo</summary>
        Friend ReadOnly Property A_Menssagem_0036() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0036", resourceCulture)
            End Get
        End Property

        '''<summary>Atualizador atualizado com sucesso. Abra o Atualizador novamente.</summary>
        Friend ReadOnly Property A_Menssagem_0037() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0037", resourceCulture)
            End Get
        End Property

        '''<summary>Informe os dados do Servidor Proxy</summary>
        Friend ReadOnly Property A_Menssagem_0054() As String
            Get
                Return ResourceManager.GetString("A_Menssagem_0054", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
