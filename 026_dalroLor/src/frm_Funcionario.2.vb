' Partial form class that keeps its own database recordsets and fills its text boxes from outside
' data. An address object written to the Endereco property lands in four address fields. The
' permission check reads the current user's rights for this form from a permissions query and
' marks the window title as read-only when no edit right is granted. The toolbar buttons take
' their icons from the main form's shared image list.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    Dim TbFuncionario               As New Recordset
    Dim TbPermissoes                As New Recordset

    Dim Vetor_Dados_Atual(0),
        Vetor_Dados_Anterior(0)     As String

    Dim web As New WebBrowser
    Dim frm_PesqInscricoes As New Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub uc_PressEnter() Handles ucPesqDepartamentoEvent.Enter
        ' The handler fires when the control gains focus, so the simulated Tab moves focus
        ' straight on to the next control in tab order.
        SendKeys.Send("{TAB}")
    End Sub

    Public WriteOnly Property Endereco() As Mivorio.ViaCep.Endereco
        Set(ByVal OEndereco As Mivorio.ViaCep.Endereco)
            txt_CEP.Text = OEndereco.CEP
            txt_Endereco.Text = OEndereco.Logradouro
            txt_Bairro.Text = OEndereco.Bairro
            txt_Complemento.Text = OEndereco.Complemento
        End Set
    End Property

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' The client-side cursor must be set before the recordset is opened.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)


            Sql = String.Empty
            ' The suffix is added only when all three flags are False; a user with just X_ALTERAR
            ' set keeps the plain title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Text = Text & " - SOMENTE LEITURA"

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Indices go up to 96, so the shared list needs at least 97 images; a bad index jumps
            ' to the Catch, and the buttons after it get no image.
            bar_Menu.ImageList                          = frm_Principal.img_Menus
            btn_Novo.Image                              = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image                            = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image                           = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image                         = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image                          = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image                            = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image                          = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image                             = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image                        = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image                              = frm_Principal.img_Menus.Images.Item(9)
            btn_Importar_Doc.Image                      = frm_Principal.img_Menus.Images.Item(60)
            btn_Detalhamento.Image                      = frm_Principal.img_Menus.Images.Item(10)
            btn_Historico_Alteracoes.Image              = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
