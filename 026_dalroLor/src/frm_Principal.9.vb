' Part of the main form's partial class that declares more menu and toolbar items and loads a
' reseller logo into the picture box. SetImageRevenda reads an encoded reseller code for the
' current company through ADO, derives a three-character number from it, and chooses an embedded
' image by that number. The image is read through a Boleto object, which is built from a Conexao
' filled with the form's session state. Status-bar text marks progress, and errors go to
' Trata_Erros. A second handler opens the region form as an MDI child.
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Net.Mail
Imports System.Drawing.Printing

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses elsewhere in the partial class can bind to their
    ''' Click events.
    ''' </summary>
    Friend WithEvents ComprasXFaturamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenuArmamentoMapas As ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Departamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PluggToStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConferênciaLançamentosAGCOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ComissõesRecebimentosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BtnMenuArmamentoMapaEntradaESaida As ToolStripMenuItem
    Friend WithEvents ControleDeEntregasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_Ponto_Retirada As ToolStripMenuItem
    Friend WithEvents btnMenuMapaEntradas As ToolStripMenuItem
    Friend WithEvents QuitaçãoDeDébitosAnualToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btn_HubCount As ToolStripButton
    Friend WithEvents mnu_ClassificacaoTributariaIBSCBS As ToolStripMenuItem
    Friend WithEvents CréditoPresumidoIBSCBSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Projecoes_Cadastro As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Projecoes_Autorizacao As ToolStripMenuItem
    Friend WithEvents mnuCentralCertificado As ToolStripMenuItem
    Friend WithEvents btn_ReformaTributaria As ToolStripButton
    Friend WithEvents EventosReformaTributáriaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_NFe_Importar_Xml_NFCom As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_NBS As ToolStripMenuItem
    Friend WithEvents PainelDeVolumetriaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_DCe As ToolStripMenuItem
    Friend WithEvents mnu_DeclacacaoDeConteudo As ToolStripMenuItem
    Friend WithEvents mnu_DeclaracaoDeConteudoConfiguracoes As ToolStripMenuItem
    Friend WithEvents btnAssistenteIA As ToolStripButton

    Private Sub SetImageRevenda()
        ' The method name is passed both to Abrir_RecordSet and to the error message, so failures
        ' can be traced to this routine.
        Dim NomeProcedure As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim rst_Revenda As New Recordset
        Try
            Me.st_Status.Text = "Aguarde... Buscando LogoMarca."
            ' Lets the status text repaint before the blocking database query runs.
            Application.DoEvents()
            With rst_Revenda
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a real RecordCount; a server-side forward-only cursor
                ' would report -1 and the check below would fail.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Links personalization to the company through the shared CNPJ/CPF number,
                ' filtered by the current company code.
                Abrir_RecordSet(NomeProcedure, Name, 0, rst_Revenda, String.Format("SELECT DBO.TBL_CONFIGURACOES_PERSONALIZACAO.CD_REVENDA_MIVORIO AS CD_REVENDA_MIVORIO FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO INNER JOIN DBO.TBL_EMPRESAS ON DBO.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF = DBO.TBL_EMPRESAS.NR_CNPJCPF WHERE DBO.TBL_EMPRESAS.CD_EMPRESA = {0}", Variaveis.Codigo_Empresa))
                ' With no matching row, the picture box keeps whatever image it already had.
                If .RecordCount > 0 Then
                    ' The stored value is passed through clsCrypto with False, and only its last
                    ' three characters are kept; a result ending in "024" gives "024".
                    Dim CodigoRevenda As String = Strings.Right(New Cryptografia().clsCrypto(.Fields("CD_REVENDA_MIVORIO").Value, False), 3)

                    ' A non-numeric tail is replaced by 0, so the logo lookup below is skipped and
                    ' the picture is cleared.
                    If Not IsNumeric(CodigoRevenda) Then
                        CodigoRevenda = 0
                    End If
                    ' Carries the main form's session, connection and UI references; here it is
                    ' used only to build the Boleto object that reads the embedded resource.
                    Dim objConexao As jalneMex.Conexao = New jalneMex.Conexao()
                    With objConexao
                        .Ds_Usuario = Me.st_Usuario.Text
                        .Ds_Periodo = Me.st_Periodo.Text
                        .Ds_UF = Me.st_UF.Text
                        .st_Status_Principal = Me.st_Status
                        .Tag_Exportacao = ""
                        .frm_Pai_Principal = Me
                        .CnBanco_Principal = ConexaoBd.CnBanco
                        .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                        .X_Database_Log_Principal = Variaveis.X_Database_Log
                        .Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                        .Codigo_Filial_Principal = Variaveis.Codigo_Filial
                        .Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
                        .ErrorProvider_Principal = Me.ErrorProvider
                        .img_Menus_Principal = Me.img_Menus
                        .sta_Menu_Principal = Me.sta_Menu
                        .Loading_Principal = Me.Loading
                        .User_DB_Principal = ConexaoBd.User_DB
                        .Senha_DB_Principal = ConexaoBd.Senha_DB
                        .Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
                        .Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
                        .frm_Chamou_Principal = Variaveis.frm_Chamou
                    End With
                    Dim obj_Arquivo As jalneMex.Boleto = New jalneMex.Boleto(objConexao)

                    Dim img_revenda As Image = Nothing

                    ' CodigoRevenda is a String, compared numerically through implicit conversion,
                    ' so "024" counts as 24. Only codes above zero reach the Select.
                    If CodigoRevenda > 0 Then
                        ' Of all these cases, only 24 assigns an image. Every other code leaves
                        ' img_revenda as Nothing.
                        Select Case CodigoRevenda
                            Case 0

                            Case 1

                            Case 2

                            Case 3

                            Case 5

                            Case 9

                            Case 12

                            Case 14

                            Case 16

                            Case 19

                            Case 22

                            Case 24
                                ' Reads the JPEG from the assembly's embedded resources by its
                                ' full manifest name and wraps the stream in a Bitmap.
                                img_revenda = New Bitmap(obj_Arquivo.GetEmbeddedResourceStream("dalroLor.RenteTo.JPG"))
                            Case 28

                            Case 26

                            Case 28


                        End Select
                    End If
                    ' Runs even when img_revenda is Nothing, so a code without a logo clears the
                    ' picture box.
                    pic_Revenda.Image = img_revenda
                End If
            End With

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On an exception the line setting "Pronto." is skipped, so the status bar keeps
            ' showing the waiting message.
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, NomeProcedure), Name, Nothing)
        Finally
            ' In Finally so the recordset is closed on success and on error alike.
            Fechar_Recordset(rst_Revenda)
        End Try

    End Sub

#Region " Tela "
    Private Sub mnu_Faturamento_Cadastros_Regiao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Regiao.Click
        ' Opens the single My.Forms instance of the region form, centered as a child of this MDI
        ' parent.
        CentraMDIFilho(Me, My.Forms.frm_Regiao, 1)
    End Sub

#End Region
End Class
