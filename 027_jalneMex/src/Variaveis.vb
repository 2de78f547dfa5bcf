''' <summary>
''' Session state of this library. Conexao.Conectar fills it from the host program.
''' </summary>
Public Module Variaveis

    ' The host's main-window pieces.
    Public st_Status As New ToolStripStatusLabel
    Public sta_Menu As New StatusStrip
    Public Menu As New MenuStrip
    Public Menu_Suspenso As New ToolStrip
    Public img_Menus As ImageList
    Public Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Public ErrorProvider As New ErrorProvider
    Public frm_Pai As Form

    ' The screen that opened a search, and the text of the field being edited.
    Public frm_Nome As String = ""
    Public txt_DescCampo As String = ""

    Public CnBanco As New ADODB.Connection
    Public CnBanco_PedidosWeb As New ADODB.Connection

    Public Codigo_Empresa As Int64
    Public Codigo_Filial As Int64
    Public Codigo_Usuario As Int64

    ' Shortcut keys of the screens (key codes, as Keys values).
    Public Cd_Sair As Int32 = Keys.Escape
    Public Cd_Campo_Pesq As Int32 = Keys.F2

End Module
