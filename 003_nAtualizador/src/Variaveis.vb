''' <summary>
''' Holds program-wide state in public module fields: the searched, user, company and branch codes,
''' integer codes for each toolbar action, form and field names, report server settings, print
''' options, and the file names of the updater's own package and its backup.
''' </summary>
Module Variaveis

    ''' <summary>
    ''' Any code in the project can read or overwrite these fields without qualification. They start
    ''' at zero until assigned.
    ''' </summary>
    Public Codigo_Pesquisado As Long
    Public Codigo_Usuario As Long
    Public Codigo_Empresa As Long
    Public Codigo_Filial As Long

    Public Cd_Novo As Integer
    Public Cd_Editar As Integer
    Public Cd_Excluir As Integer
    Public Cd_Pesquisar As Integer
    Public Cd_Imprimir As Integer
    Public Cd_Salvar As Integer
    Public Cd_Cancelar As Integer
    Public Cd_Ajuda As Integer
    Public Cd_InfoTab As Integer
    Public Cd_Sair As Integer
    Public Cd_Campo_Pesq As Integer

    Public frm_Nome As String
    Public frm_Chamou As String
    Public txt_DescCampo As String
    Public Codigo_Campo As Integer

    Public Ds_Nome_Certificado As String
    Public X_Metodo As Boolean
    Public Ds_ServerName_Relatorio As String
    Public Ds_DatabaseName_Relatorio As String
    Public Ds_Formula_Relatorio As String
    ''' <summary>
    ''' Byte fields accept only 0 to 255.
    ''' </summary>
    Public Imp_Estilo As Byte
    Public Imp_Destino As Byte
    Public X_UsuarioADM As Byte

    ' Package of the updater itself (self-update: downloaded, unzipped into Dir_nMivorio) and the copy kept of the one it replaces.
    Public Const filename_atualizador_config As String = "nAtualizador.zip"
    Public Const filename_atualizador_config_bak As String = "nAtualizador.zip.bak"

End Module
