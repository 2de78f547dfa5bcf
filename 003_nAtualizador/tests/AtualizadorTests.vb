' Drives frm_Principal and frm_Login_Configuracao through their own buttons, as a user would, in a
' temporary folder tree. Packages are built in memory as zips. They go either into the origem
' folder, for the local-network path, or onto the UpdateServer by HTTP PUT. The wizard's second
' Avançar then fetches them and unpacks them into cliente. Configurar has to run before
' frm_Principal is created, because the wizard takes its origin and client folder from the saved
' file. Message boxes are answered by a timer that ticks while a clicked button waits in its modal
' loop.
Imports System.IO
Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip
Imports nAtualizador

''' <summary>
''' The wizard of frm_Principal as a user walks it: the configuration of frm_Login_Configuracao, Avançar
''' from the welcome panel to the selection and on to the update, with the packages taken from a
''' folder of the local network or from the update server (stubs/UpdateServer) and unpacked into the
''' client folder.
''' </summary>
Public Class AtualizadorTests
    Implements IDisposable

    ''' <summary>
    ''' The file that frm_Login_Configuracao writes beside the test executable. It is deleted before
    ''' and after each test so that no configuration carries over.
    ''' </summary>
    Private ReadOnly _config As String = Path.Combine(My.Application.Info.DirectoryPath, "config-atualizador.xml")
    ''' <summary>
    ''' A separate root for each test instance, removed with everything under it in Dispose.
    ''' </summary>
    Private ReadOnly _raiz As String = Path.Combine(Path.GetTempPath(), "nAtualizador-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _origem As String
    Private ReadOnly _cliente As String

    Public Sub New()
        _origem = Path.Combine(_raiz, "origem")
        _cliente = Path.Combine(_raiz, "cliente")
        ' Only origem is created. The first two tests expect the update itself to create cliente,
        ' and the others create it where they need files in it first.
        Directory.CreateDirectory(_origem)
        File.Delete(_config)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(_config)
        Directory.Delete(_raiz, True)
    End Sub

    ''' <summary>
    ''' Each entry holds "conteudo de " plus its own name, so a test can tell which entry a file
    ''' came from. A name with "/" becomes a subfolder.
    ''' </summary>
    Private Shared Function Pacote(ParamArray Arquivos() As String) As Byte()
        Using Memoria As New MemoryStream
            Using Zip As New ZipOutputStream(Memoria)
                For Each Nome In Arquivos
                    Zip.PutNextEntry(New ZipEntry(Nome))
                    Dim Dados = Text.Encoding.UTF8.GetBytes("conteudo de " & Nome)
                    Zip.Write(Dados, 0, Dados.Length)
                Next
            End Using
            ' Disposing ZipOutputStream writes the zip's central directory and closes the
            ' MemoryStream. ToArray still returns the bytes of a closed MemoryStream.
            Return Memoria.ToArray()
        End Using
    End Function

    ' The configuration as the user saves it on frm_Login_Configuracao.
    Private Sub Configurar(URL As String)
        Using Tela As New frm_Login_Configuracao
            ' The form is shown first, so that its Load, which fills the fields from the saved
            ' file, runs before the values are set and cannot overwrite them.
            Tela.Show()
            Tela.txt_URL.Text = URL
            Tela.txt_DirMivorio.Text = _cliente
            Tela.txt_DirBackup_Mivorio.Text = Path.Combine(_cliente, "backup")
            Tela.cmd_Gravar.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Avancar_from_a_local_folder_copies_and_unpacks_the_packages()
        ' A package plus a plain file. The test expects the file to be copied into cliente as
        ' Destino_03.dat.
        File.WriteAllBytes(Path.Combine(_origem, "calviFen.zip"), Pacote("leia.txt", "dados/tabela.txt"))
        File.WriteAllText(Path.Combine(_origem, "Arquivo_03.dat"), "auxiliar")
        Configurar(_origem)

        Using Tela As New frm_Principal
            ' With the local network checked the origin index is 1. Over HTTP it is 0.
            Tela.X_Rede_Local.Checked = True
            Tela.Show()
            Assert.True(Tela.pnl_BemVindo.Visible)

            ' The first Avançar moves from the welcome panel to the selection.
            Tela.btn_Avancar.PerformClick()
            Assert.True(Tela.pnl_Selecao.Visible)
            Assert.False(Tela.pnl_BemVindo.Visible)
            Assert.True(Tela.X_Mivorio_Empresarial.Visible)
            Assert.Equal(1, Tela.cmb_Origem.SelectedIndex)
            Assert.Equal(_origem, Tela.txt_Caminho.Text)

            ' The second Avançar runs the update. "Pronto" means it finished.
            Tela.btn_Avancar.PerformClick()
            Assert.Equal("Pronto", Tela.st_Status.Text)
        End Using

        Assert.Equal("conteudo de leia.txt", File.ReadAllText(Path.Combine(_cliente, "calviFen", "leia.txt")))
        Assert.Equal("conteudo de dados/tabela.txt", File.ReadAllText(Path.Combine(_cliente, "calviFen", "dados", "tabela.txt")))
        Assert.Equal("auxiliar", File.ReadAllText(Path.Combine(_cliente, "Destino_03.dat")))
    End Sub

    <Fact>
    Public Sub Avancar_over_http_downloads_what_the_server_holds_and_unpacks_it()
        ' PUT stores a file on the server, and each GET is recorded in Requests as "GET " plus the
        ' file name.
        Using Servidor As New UpdateServer.UpdateServer
            Using Cliente As New WebClient
                Cliente.UploadData(Servidor.BaseUrl & "calviFenPro.zip", "PUT", Pacote("pro.exe"))
            End Using
            ' X_Rede_Local is left unchecked, so the packages come over HTTP from BaseUrl.
            Configurar(Servidor.BaseUrl)

            Using Tela As New frm_Principal
                Tela.Show()
                Tela.btn_Avancar.PerformClick()
                Assert.Equal(0, Tela.cmb_Origem.SelectedIndex)
                Tela.btn_Avancar.PerformClick()
                Assert.Equal("Pronto", Tela.st_Status.Text)
            End Using

            ' calviFen.zip is requested even though the server does not hold it.
            Assert.Contains("GET calviFen.zip", Servidor.Requests)
            Assert.Contains("GET calviFenPro.zip", Servidor.Requests)
        End Using

        ' calviFenPro.zip goes into calviFenPro and, as aut_aut.ZIP, into calviFenAut.
        Assert.Equal("conteudo de pro.exe", File.ReadAllText(Path.Combine(_cliente, "calviFenPro", "pro.exe")))
        Assert.True(File.Exists(Path.Combine(_cliente, "calviFenAut", "pro.exe")))
        ' What the server does not hold is neither kept nor unpacked.
        Assert.False(File.Exists(Path.Combine(_cliente, "calviFen.zip")))
        ' The calviFen folder is expected to exist, since GetFiles throws on a missing folder.
        Assert.Empty(Directory.GetFiles(Path.Combine(_cliente, "calviFen")))
    End Sub

    <Fact>
    Public Sub Only_database_clears_the_components_and_fetches_nothing_without_a_connection()
        File.WriteAllBytes(Path.Combine(_origem, "calviFen.zip"), Pacote("leia.txt"))
        Configurar(_origem)
        Directory.CreateDirectory(_cliente)
        ' Two connections in the client's nQConfig.ini, which the test expects to see listed as
        ' Loja and Matriz.
        File.WriteAllText(Path.Combine(_cliente, "nQConfig.ini"), "<nQConfig><Conexao_DbLoja>1</Conexao_DbLoja><Conexao_DbMatriz>2</Conexao_DbMatriz></nQConfig>")

        Using Tela As New frm_Principal
            Tela.X_Rede_Local.Checked = True
            Tela.Show()
            Tela.btn_Avancar.PerformClick()
            ' The connections of the client's nQConfig.ini, after the prompt, none chosen.
            Assert.Equal({"Selecione a Conexao", "Loja", "Matriz"}, Tela.cmb_Conexao.Items.Cast(Of String)())
            Assert.Equal(0, Tela.cmb_Conexao.SelectedIndex)
            Assert.True(Tela.X_Mivorio_Empresarial.Checked)

            ' Checking Somente Base unchecks both product boxes.
            Tela.X_SomenteDB.Checked = True
            Assert.False(Tela.X_Mivorio_Empresarial.Checked)
            Assert.False(Tela.X_Relatorio_Grafico.Checked)

            ' Avançar with no connection chosen puts an error on cmb_Conexao and leaves Avançar
            ' enabled. Nothing is fetched.
            Tela.btn_Avancar.PerformClick()
            Assert.NotEqual("", Tela.ErrorProvider.GetError(Tela.cmb_Conexao))
            Assert.True(Tela.btn_Avancar.Enabled)

            ' Base de Dados and Somente Base exclude each other.
            Tela.X_BaseDados.Checked = True
            Assert.False(Tela.X_SomenteDB.Checked)
        End Using

        Assert.False(File.Exists(Path.Combine(_cliente, "calviFen.zip")))
    End Sub

    <Fact>
    Public Sub Login_configuration_round_trip_writes_reads_and_updates_in_place()
        ' This URL is only stored and never contacted.
        Configurar("http://servidor/pacotes/")

        Using Tela As New frm_Login_Configuracao
            Tela.Show()
            Assert.Equal("http://servidor/pacotes/", Tela.txt_URL.Text)
            Assert.Equal(_cliente, Tela.txt_DirMivorio.Text)
            Tela.txt_URL.Text = "http://outro/pacotes/"
            ' Saving a second time rewrites the same nodes in place.
            Tela.cmd_Gravar.PerformClick()
        End Using

        Dim Xml As New Xml.XmlDocument
        Xml.Load(_config)
        Assert.Equal("http://outro/pacotes/", Xml.SelectSingleNode("/configuration/Atualizador/URL").InnerText)
        Assert.Equal(_cliente, Xml.SelectSingleNode("/configuration/Atualizador/DirMivorio").InnerText)
        ' Neither flag is set by the test, so these are the values the screen saves on its own.
        Assert.Equal("True", Xml.SelectSingleNode("/configuration/Atualizador/Atualizador_Reiniciar").InnerText)
        Assert.Equal("False", Xml.SelectSingleNode("/configuration/Atualizador/Mivorio_Reiniciar").InnerText)
    End Sub

    <Fact>
    Public Sub Updater_button_downloads_its_own_package_and_unpacks_it_into_the_client_folder()
        ' The text of each modal box, in the order the boxes appeared.
        Dim Mensagens As New List(Of String)
        Using Servidor As New UpdateServer.UpdateServer
            Using Cliente As New WebClient
                Cliente.UploadData(Servidor.BaseUrl & "nAtualizador.zip", "PUT", Pacote("nAtualizador.exe"))
            End Using
            Configurar(Servidor.BaseUrl)
            ' The updater's own package is unpacked straight into cliente.
            Directory.CreateDirectory(_cliente)

            Using Tela As New frm_Principal
                Tela.Show()
                Tela.btn_Avancar.PerformClick()
                ' Answers Yes to the question and OK to the closing message, keeping their texts.
                Using Resposta As New Timer With {.Interval = 100}
                    AddHandler Resposta.Tick, Sub()
                                                  For Each Caixa As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                      If Caixa.Modal Then
                                                          ' The text is read by reflection from a private
                                                          ' field named msgbox_text. ?. gives Nothing where a
                                                          ' form has no such field.
                                                          Mensagens.Add(CStr(Caixa.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Caixa)))
                                                          ' Setting DialogResult on a modal form closes it.
                                                          ' Yes is chosen where a control's text has "Yes" or
                                                          ' "Sim", OK otherwise.
                                                          Caixa.DialogResult = If(Caixa.Controls.Cast(Of Control)().Any(Function(c) TypeOf c Is Button AndAlso c.Text.Contains("Yes") OrElse c.Text.Contains("Sim")), DialogResult.Yes, DialogResult.OK)
                                                      End If
                                                  Next
                                              End Sub
                    Resposta.Start()
                    ' PerformClick does not return until the boxes close. The timer ticks inside
                    ' their modal loop.
                    Tela.btn_Ultima_Versao_Atualizador.PerformClick()
                End Using
            End Using
        End Using

        Assert.Equal("conteudo de nAtualizador.exe", File.ReadAllText(Path.Combine(_cliente, "nAtualizador.exe")))
        ' The downloaded zip is removed after unpacking.
        Assert.False(File.Exists(Path.Combine(_cliente, "nAtualizador.zip")))
        ' The question, then the closing message: no error on the way.
        Assert.Equal({Global.nAtualizador.My.Resources.A_Menssagem_0021, Global.nAtualizador.My.Resources.A_Menssagem_0037}, Mensagens)
    End Sub

    ' Clicks the button and answers its message boxes: Yes to the question, OK to the others.
    Private Shared Sub Clicar_Respondendo(Botao As Button)
        ' The same answering timer as above, without recording the texts.
        Using Resposta As New Timer With {.Interval = 100}
            AddHandler Resposta.Tick, Sub()
                                          For Each Caixa As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                              If Caixa.Modal Then Caixa.DialogResult = If(Caixa.Controls.Cast(Of Control)().Any(Function(c) TypeOf c Is Button AndAlso c.Text.Contains("Yes") OrElse c.Text.Contains("Sim")), DialogResult.Yes, DialogResult.OK)
                                          Next
                                      End Sub
            Resposta.Start()
            Botao.PerformClick()
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Application_server_update_that_cannot_download_keeps_the_installed_executable(Proxy_Sem_Servidor As Boolean)
        Directory.CreateDirectory(_cliente)
        ' The installed executable, which must survive a failed download.
        File.WriteAllText(Path.Combine(_cliente, "nMivorio.exe"), "versao instalada")
        ' The server holds no nMivorioUpgrade.exe; with the proxy checked its server is left blank.
        Using Servidor As New UpdateServer.UpdateServer
            Configurar(Servidor.BaseUrl)
            Using Tela As New frm_Principal
                Tela.Show()
                Tela.btn_Avancar.PerformClick()
                ' The proxy choice is set after the first Avançar, just before the click.
                Tela.X_Proxy.Checked = Proxy_Sem_Servidor
                Clicar_Respondendo(Tela.btn_Ultima_Versao_Servidor_Aplicacao)
            End Using
        End Using

        ' In both cases the installed file is left untouched.
        Assert.Equal("versao instalada", File.ReadAllText(Path.Combine(_cliente, "nMivorio.exe")))
    End Sub

    <Fact>
    Public Sub Application_server_update_from_the_local_network_copies_it_and_gives_the_controls_back()
        File.WriteAllText(Path.Combine(_origem, "nMivorio.exe"), "versao nova")
        Configurar(_origem & "\")
        Directory.CreateDirectory(_cliente)

        Using Tela As New frm_Principal
            Tela.X_Rede_Local.Checked = True
            Tela.Show()
            Tela.btn_Avancar.PerformClick()
            Clicar_Respondendo(Tela.btn_Ultima_Versao_Servidor_Aplicacao)

            ' Every wizard control is enabled again once the copy ends.
            Assert.True(Tela.btn_Avancar.Enabled)
            Assert.True(Tela.btn_Voltar.Enabled)
            Assert.True(Tela.btn_Cancelar.Enabled)
            Assert.True(Tela.X_Mivorio_Empresarial.Enabled)
        End Using

        ' The local-network copy replaced the installed executable.
        Assert.Equal("versao nova", File.ReadAllText(Path.Combine(_cliente, "nMivorio.exe")))
    End Sub

End Class
