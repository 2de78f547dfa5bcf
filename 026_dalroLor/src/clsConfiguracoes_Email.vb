''' <summary>
''' Stores one e-mail configuration record: numeric codes, dates, SMTP server, port and SSL
''' settings, login and account texts, and message header, footer and title texts. Every property is
''' a plain get/set over a private field with no validation. IDisposable only maintains a disposed
''' flag; no resources are held or released, and the properties stay usable after Dispose.
''' </summary>
Public Class clsConfiguracoes_Email : Implements IDisposable

    ''' <summary>
    ''' Set once by Dispose(Boolean) and never reset; no property reads it.
    ''' </summary>
    Private disposed As Boolean = False

    ''' <summary>
    ''' None of these fields have initializers: integers start at 0, Booleans at False, Dates at
    ''' Date.MinValue and strings at Nothing, so unset texts must be checked for Nothing before use.
    ''' </summary>
    Private _CD_CONFIGURACAO As Integer
    Private _CD_FILIAL As Integer
    Private _CD_USUARIO As Integer
    Private _CD_USUARIOAT As Integer
    Private _DT_CADASTRO As Date
    Private _DT_ATUALIZACAO As Date
    ''' <summary>
    ''' Primary SMTP settings; _DS_SMTP_EMAIL_PADRAO, _NR_PORTA_EMAIL_PADRAO and _X_SSL_EMAIL_PADRAO
    ''' form a second, independent set, and this class never chooses between them.
    ''' </summary>
    Private _DS_SMTP As String
    Private _NR_PORTA As Integer
    Private _X_SSL As Boolean
    ''' <summary>
    ''' _DS_LOGIN/_DS_LOGINAT and _CD_USUARIO/_CD_USUARIOAT are stored separately; no property
    ''' derives one from another.
    ''' </summary>
    Private _DS_LOGIN As String
    Private _DS_LOGINAT As String
    Private _DS_FILIAL As String
    Private _DS_CONFIGURACAO As String
    Private _DS_EMAIL As String
    ''' <summary>
    ''' Held as an ordinary String and returned unchanged by DS_EMAIL_SENHA.
    ''' </summary>
    Private _DS_EMAIL_SENHA As String
    Private _DS_EMAIL_NOME_CONTA As String
    ''' <summary>
    ''' Header and footer texts exist in two sets, a general one and an _NFSE one, each with its own
    ''' title field; which set applies is left to callers.
    ''' </summary>
    Private _DS_CABECALHO_EMAIL As String
    Private _DS_RODAPE_EMAIL As String
    Private _CD_EMPRESA As Integer
    Private _DS_SMTP_EMAIL_PADRAO As String
    Private _NR_PORTA_EMAIL_PADRAO As Integer
    Private _X_SSL_EMAIL_PADRAO As Boolean
    Private _DS_TITULO_PADRAO As String
    Private _DS_TITULO_PADRAO_NFSE As String
    Private _DS_CABECALHO_EMAIL_NFSE As String
    Private _DS_RODAPE_EMAIL_NFSE As String

    Public Property CD_CONFIGURACAO As Integer
        Get

            Return _CD_CONFIGURACAO
        End Get
        Set(ByVal value As Integer)
            _CD_CONFIGURACAO = value
        End Set
    End Property
    Public Property CD_FILIAL As Integer
        Get

            Return _CD_FILIAL
        End Get
        Set(ByVal value As Integer)
            _CD_FILIAL = value
        End Set
    End Property
    Public Property CD_USUARIO As Integer
        Get

            Return _CD_USUARIO
        End Get
        Set(ByVal value As Integer)
            _CD_USUARIO = value
        End Set
    End Property
    Public Property CD_USUARIOAT As Integer
        Get

            Return _CD_USUARIOAT
        End Get
        Set(ByVal value As Integer)
            _CD_USUARIOAT = value
        End Set
    End Property
    Public Property DT_CADASTRO As Date
        Get

            Return _DT_CADASTRO
        End Get
        Set(ByVal value As Date)
            _DT_CADASTRO = value
        End Set
    End Property
    Public Property DT_ATUALIZACAO As Date
        Get

            Return _DT_ATUALIZACAO
        End Get
        Set(ByVal value As Date)
            _DT_ATUALIZACAO = value
        End Set
    End Property
    Public Property DS_SMTP As String
        Get

            Return _DS_SMTP
        End Get
        Set(ByVal value As String)
            _DS_SMTP = value
        End Set
    End Property
    Public Property NR_PORTA As Integer
        Get

            Return _NR_PORTA
        End Get
        Set(ByVal value As Integer)
            _NR_PORTA = value
        End Set
    End Property
    Public Property X_SSL As Boolean
        Get

            Return _X_SSL
        End Get
        Set(ByVal value As Boolean)
            _X_SSL = value
        End Set
    End Property
    Public Property DS_LOGIN As String
        Get

            Return _DS_LOGIN
        End Get
        Set(ByVal value As String)
            _DS_LOGIN = value
        End Set
    End Property
    Public Property DS_LOGINAT As String
        Get

            Return _DS_LOGINAT
        End Get
        Set(ByVal value As String)
            _DS_LOGINAT = value
        End Set
    End Property
    Public Property DS_FILIAL As String
        Get

            Return _DS_FILIAL
        End Get
        Set(ByVal value As String)
            _DS_FILIAL = value
        End Set
    End Property
    Public Property DS_CONFIGURACAO As String
        Get

            Return _DS_CONFIGURACAO
        End Get
        Set(ByVal value As String)
            _DS_CONFIGURACAO = value
        End Set
    End Property
    Public Property DS_EMAIL As String
        Get

            Return _DS_EMAIL
        End Get
        Set(ByVal value As String)
            _DS_EMAIL = value
        End Set
    End Property
    Public Property DS_EMAIL_SENHA As String
        Get

            Return _DS_EMAIL_SENHA
        End Get
        Set(ByVal value As String)
            _DS_EMAIL_SENHA = value
        End Set
    End Property
    Public Property DS_EMAIL_NOME_CONTA As String
        Get

            Return _DS_EMAIL_NOME_CONTA
        End Get
        Set(ByVal value As String)
            _DS_EMAIL_NOME_CONTA = value
        End Set
    End Property
    Public Property DS_CABECALHO_EMAIL As String
        Get

            Return _DS_CABECALHO_EMAIL
        End Get
        Set(ByVal value As String)
            _DS_CABECALHO_EMAIL = value
        End Set
    End Property
    Public Property DS_RODAPE_EMAIL As String
        Get

            Return _DS_RODAPE_EMAIL
        End Get
        Set(ByVal value As String)
            _DS_RODAPE_EMAIL = value
        End Set
    End Property
    Public Property CD_EMPRESA As Integer
        Get

            Return _CD_EMPRESA
        End Get
        Set(ByVal value As Integer)
            _CD_EMPRESA = value
        End Set
    End Property
    Public Property DS_SMTP_EMAIL_PADRAO As String
        Get

            Return _DS_SMTP_EMAIL_PADRAO
        End Get
        Set(ByVal value As String)
            _DS_SMTP_EMAIL_PADRAO = value
        End Set
    End Property
    Public Property NR_PORTA_EMAIL_PADRAO As Integer
        Get

            Return _NR_PORTA_EMAIL_PADRAO
        End Get
        Set(ByVal value As Integer)
            _NR_PORTA_EMAIL_PADRAO = value
        End Set
    End Property
    Public Property X_SSL_EMAIL_PADRAO As Boolean
        Get

            Return _X_SSL_EMAIL_PADRAO
        End Get
        Set(ByVal value As Boolean)
            _X_SSL_EMAIL_PADRAO = value
        End Set
    End Property
    Public Property DS_TITULO_PADRAO As String
        Get

            Return _DS_TITULO_PADRAO
        End Get
        Set(ByVal value As String)
            _DS_TITULO_PADRAO = value
        End Set
    End Property
    Public Property DS_TITULO_PADRAO_NFSE As String
        Get

            Return _DS_TITULO_PADRAO_NFSE
        End Get
        Set(ByVal value As String)
            _DS_TITULO_PADRAO_NFSE = value
        End Set
    End Property
    Public Property DS_CABECALHO_EMAIL_NFSE As String
        Get

            Return _DS_CABECALHO_EMAIL_NFSE
        End Get
        Set(ByVal value As String)
            _DS_CABECALHO_EMAIL_NFSE = value
        End Set
    End Property
    Public Property DS_RODAPE_EMAIL_NFSE As String
        Get

            Return _DS_RODAPE_EMAIL_NFSE
        End Get
        Set(ByVal value As String)
            _DS_RODAPE_EMAIL_NFSE = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the shared cleanup with disposing = True, then asks the garbage collector to skip
    ''' finalization for this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Repeat calls change nothing, so the flag is set at most once. No resources are released for
    ''' either value of disposing; being Overridable, it lets subclasses add their own cleanup.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' When already disposed, GoTo skips the assignment below; on a first call execution falls
        ' through, sets the flag, then reaches saida.
        If disposed Then GoTo saida
        disposed = True
saida:
    End Sub
End Class
