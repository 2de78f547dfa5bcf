' Startup form that connects to the database from local XML settings, finds the company and branch
' registered in TBL_PDV_IMPRESSORAS for the serial number stored in ConfigECF.txt, and shows any
' pending messages. The Load handler sets the order. ConectarBD must run first, because the
' lookups and the Conexao object both use the shared CnBanco. MontarMensagem ends the application
' when both messages are blank. Otherwise the label stays on screen until OK is pressed, and
' Closing releases the connection.
Imports jalneMex.Arquivo

Public Class frmPrincipal

    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblMensagem.Text = String.Empty

        ' EcfConectada is cleared only when ConfigECF.txt is absent. In that case the serial stays
        ' empty and codEmpresa and codFilial keep 1.
        Dim EcfConectada As Boolean = True
        Dim serieECFAtiva As String = String.Empty

        ConectarBD()

        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\ConfigECF.txt") Then
            EcfConectada = False
        End If
        Dim CriptografiaServico As New jalneMex.Cryptografia

        If EcfConectada Then
            Dim arqconfECF() As String
            Dim arqline As String

            arqconfECF = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\ConfigECF.txt")

            Dim valor_linha() As String

            ' Each line is split on colons, and the first line whose key trims to "Serie ECF
            ' Conectada" supplies the value. For example, "Serie ECF Conectada: ABC" yields "ABC",
            ' and any text after a second colon is dropped.
            For Each arqline In arqconfECF
                valor_linha = Split(arqline, ":")

                If Trim(valor_linha(0)) = "Serie ECF Conectada" Then
                    serieECFAtiva = Trim(valor_linha(1))
                    Exit For
                End If
            Next

            ' The stored serial is passed through clsCrypto with False before use. If no line
            ' matched, an empty string is passed.
            serieECFAtiva = CriptografiaServico.clsCrypto(serieECFAtiva, False)
        End If

        Dim codEmpresa As Integer = 1
        Dim codFilial As Integer = 1

        ' Single quotes are doubled so the serial can sit inside the SQL string literal. The
        ' looked-up value is assigned to an Integer.
        If EcfConectada Then codEmpresa = Funcoes.Busca_Campo_Tabela("", Me.Name, "CD_EMPRESA", "TBL_PDV_IMPRESSORAS", "NR_SERIE = '" & Replace(serieECFAtiva, "'", "''") & "'", "", "")
        If EcfConectada Then codFilial = Funcoes.Busca_Campo_Tabela("", Me.Name, "CD_FILIAL", "TBL_PDV_IMPRESSORAS", "NR_SERIE= '" & Replace(serieECFAtiva, "'", "''") & "'", "", "")

        '===========================================================
        Dim ConexaoVendaPin As New jalneMex.Conexao

        ' This object gives the validation service the form, the shared CnBanco, the codes found
        ' above and a user code of zero.
        ConexaoVendaPin.X_PDV_Principal = True
        ConexaoVendaPin.Ds_Usuario = 0
        ConexaoVendaPin.Tag_Exportacao = ""
        ConexaoVendaPin.frm_Pai_Principal = Me
        ConexaoVendaPin.CnBanco_Principal = CnBanco
        ConexaoVendaPin.Codigo_Empresa_Principal = codEmpresa
        ConexaoVendaPin.Codigo_Filial_Principal = codFilial
        ConexaoVendaPin.Codigo_Usuario_Principal = 0
        ConexaoVendaPin.X_PDV_Principal = True
        ConexaoVendaPin.st_Status_Principal = st_Status
        ConexaoVendaPin.sta_Menu_Principal = sta_Menu

        MontarMensagem(ConexaoVendaPin, serieECFAtiva)
    End Sub

#Region "Metodos"
    ''' <summary>
    ''' The label shows the MensagemReducaoZ text, three line breaks, then the stock text. When both
    ''' are empty or whitespace, the application exits.
    ''' </summary>
    Private Sub MontarMensagem(dadosConexao As jalneMex.Conexao, numeroFabricacao As String)
        Dim pendencias As New jalneMex.ValidacaoPendencias(dadosConexao)
        Dim mensagemEstoque As String = pendencias.MensagemEstoque
        Dim mensagemReducaoZ As String = pendencias.MensagemReducaoZ(numeroFabricacao)

        lblMensagem.Text = $"{Trim(mensagemReducaoZ)}{vbNewLine}{vbNewLine}{vbNewLine}{Trim(mensagemEstoque)}"

        If String.IsNullOrWhiteSpace(mensagemReducaoZ) AndAlso
            String.IsNullOrWhiteSpace(mensagemEstoque) Then

            Application.Exit()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' configuracao_inicial.xml supplies the company and branch codes and UConexao. The codes are
    ''' the first and second children of /config_padrao, or 1 when that node is missing. UConexao
    ''' selects the conexao.xml element, so "2" selects //conection_2.
    ''' </summary>
    Private Sub ConectarBD()
        Dim UConexao As String = String.Empty
        Dim Doc_XML As New System.Xml.XmlDocument

        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\configuracao_inicial.xml") Then
            Dim ArquivoXML_Conf_Inicial = My.Application.Info.DirectoryPath & "\configuracao_inicial.xml"
            Doc_XML.Load(ArquivoXML_Conf_Inicial)
            Dim nodoConfigPadrao = Doc_XML.SelectSingleNode("/config_padrao")
            If Not (nodoConfigPadrao Is Nothing) Then
                CodEmpresa = nodoConfigPadrao.ChildNodes.Item(0).InnerText
                CodFilial = nodoConfigPadrao.ChildNodes.Item(1).InnerText
            Else
                CodEmpresa = 1
                CodFilial = 1
            End If
            Dim nodoUConexao = Doc_XML.SelectSingleNode("/config/UConexao")
            If Not (nodoUConexao Is Nothing) Then
                UConexao = nodoUConexao.ChildNodes.Item(0).InnerText
            End If
        End If

        Dim EnderecoServidor As String = String.Empty
        Dim NomeBanco As String = String.Empty
        Dim ConexaoBanco As String = String.Empty
        Dim Criptografia As New jalneMex.Cryptografia

        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\conexao.xml") Then
            Doc_XML.Load(My.Application.Info.DirectoryPath & "\conexao.xml")

            Dim node = Doc_XML.SelectSingleNode("//conection_" & UConexao)
            If Not (node Is Nothing) Then
                ' Every pass reads the same four children by position: server, database, user,
                ' then the password decoded with clsCrypto.
                For no2 As Integer = 0 To node.ChildNodes.Count - 1
                    EnderecoServidor = node.ChildNodes.Item(0).InnerText
                    NomeBanco = node.ChildNodes.Item(1).InnerText
                    User_DB = node.ChildNodes.Item(2).InnerText
                    Senha_DB = Criptografia.clsCrypto(node.ChildNodes.Item(3).InnerText, False)
                Next

            End If
            ' The string is built even when the node was not found, and then the server and
            ' database are empty.
            ConexaoBanco = "Provider=SQLOLEDB.1;Password=" & Senha_DB & ";Persist Security Info=True;User ID=" & User_DB & " ;Initial Catalog = " & NomeBanco & "; Data Source = " & EnderecoServidor
            ' The connection is closed first so its settings can be replaced.
            If CnBanco.State = ADODB.ObjectStateEnum.adStateOpen Then CnBanco.Close()
            CnBanco.ConnectionTimeout = 120
            ' In ADO a CommandTimeout of 0 means commands wait without a limit. The client-side
            ' cursor location applies to recordsets opened on this connection.
            CnBanco.CommandTimeout = 0
            CnBanco.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            CnBanco.ConnectionString = ConexaoBanco
            CnBanco.Open()
            ConexaoBanco = String.Empty
        End If
    End Sub

#End Region

    Private Sub frmPrincipal_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Without conexao.xml the connection was never opened, and closing a closed one fails.
        If CnBanco IsNot Nothing AndAlso CnBanco.State = ADODB.ObjectStateEnum.adStateOpen Then CnBanco.Close()
        CnBanco = Nothing
    End Sub

    ''' <summary>
    ''' OK ends the application directly rather than only closing the form.
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Application.Exit()
    End Sub
End Class
