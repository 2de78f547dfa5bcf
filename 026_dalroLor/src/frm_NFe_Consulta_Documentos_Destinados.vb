' Queries the electronic-invoice distribution service for documents issued to the current branch
' and shows one summary row per access key in a grid. From there the user can filter, sort, print,
' download, manifest or import each row. Load reads the branch tax ID and the stored NSU. The
' search key then resets NFE_Dest and calls Localizar, which sends the request through nfe.
' Ler_Notas_Fiscais then parses the per-user response file into resNFe rows and binds them through
' Carregar_Grid. NFE_Dest always holds the full result, while DataSource_Grid holds what is on
' screen; the report, sorting and totals all read DataSource_Grid. Toolbar buttons only send a
' key, so every action runs through the KeyDown handler.
Imports dalroLor.Interface_Servico
Imports dalroLor.nfe_distribuicao.serv
Imports System.IO
Imports System.Xml
Imports dalroLor.nMivorioZip

Public Class frm_NFe_Consulta_Documentos_Destinados
    ''' <summary>
    ''' Permission recordset, filled at load by Get_Permissao_Usuario and reused by
    ''' Get_Permissao_User_OLD.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' Shared by the grid and the navigator bar, so paging on nav_Bar moves the grid's current row.
    ''' </summary>
    Dim Bs_Pesquisa As New BindingSource
    Dim Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Branch CPF/CNPJ read in Load and sent with both the distribution query and the single-key
    ''' download; it stays empty until Load has run.
    ''' </summary>
    Dim Nr_CNPJ_Filial As String = ""
    Dim X_Cancelar As Boolean = False
    Dim Nr_Tentativas As Long = 0

    ''' <summary>
    ''' Full result of the last search. KeyDown replaces it with a new list before each search, and
    ''' Ler_Notas_Fiscais adds a row only when its access key is not already present, so each key
    ''' appears once and the first document seen for a key wins.
    ''' </summary>
    Dim NFE_Dest As New List(Of resNFe)
    ''' <summary>
    ''' Rows currently bound and shown. After a search it is the same list instance as NFE_Dest, so
    ''' sorting it also reorders NFE_Dest. After filtering it is a separate list produced by ToList.
    ''' </summary>
    Dim DataSource_Grid As New List(Of resNFe)

    ''' <summary>
    ''' Copies the rows now on screen into a per-user temporary table and opens the report filtered
    ''' on that user code. The report therefore shows the current filter and sort order, not the
    ''' full search.
    ''' </summary>
    Private Sub Relatorio()
        Try

            ' With an empty grid it leaves before touching the temporary table, so the previous
            ' report data for this user stays in place.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are removed. Rerunning the report does not duplicate rows, and
            ' other users' rows are left untouched.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_CONSULTA_DESTINADAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            Application.DoEvents()

            For Each item As resNFe In DataSource_Grid

                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = ConexaoBd.CnBanco
                ' Only the user code is concatenated; the other thirteen columns are positional
                ' "?" parameters. They are bound in the order of the array below, so DT_EMISSAO
                ' receives dEmi, DT_RECIDO receives dhRecbto and NR_DOCUMENTO receives nNF. Adding
                ' a column means keeping the list, the placeholders and the array aligned.
                Cmd.CommandText = "INSERT INTO DBO.TMP_NFE_CONSULTA_DESTINADAS(" &
                                            "    CD_USUARIO, " &
                                            "              DT_EMISSAO, " &
                                            "           DT_RECIDO, " &
                                            "                DIGEST_VALUE, " &
                                            "       VL_TOTAL_NF, " &
                                            "       VL_TOTAL_GERAL, " &
                                            "               VL_TOTAL_ENTRADA, " &
                                            "               VL_TOTAL_SAIDA, " &
                                            "                NR_TIPO_NFE, " &
                                            "          NR_IE, " &
                                            "              DS_NOME_EMITENTE, " &
                                            "      NR_CPFCNPJ_EMITENTE, " &
                                            "   NR_CHAVE_NFE, " &
                                            "                  NR_DOCUMENTO) " &
                                            "VALUES " & vbTab & vbTab & vbTab & vbTab &
                                            "                    (" & Codigo_Usuario & ", ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"

                ' The access key is sent with a single leading space before it. All values, totals
                ' included, are passed as text.
                For Each Valor As String In New String() {item.dEmi, item.dhRecbto, item.digVal, item.vNF, item.VL_TOTAL_GERAL, item.VL_TOTAL_ENTRADA, item.VL_TOTAL_SAIDA, item.tpNF, item.IE, item.xNome, item.CNPJ, " " & item.chNFe, item.nNF}
                    ' A property that is Nothing becomes an empty string, so every parameter is
                    ' created with a string value.
                    Dim Texto As String = If(Valor, String.Empty)
                    ' Each parameter is sized to its own text with a floor of one character: an
                    ' empty value gets size 1 and "1500.00" gets size 7.
                    Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Texto)), Texto))
                Next

                ' One INSERT runs per row. If one fails, the loop stops, rows already inserted
                ' stay in the table, and the Catch reports the error without opening the report.
                Cmd.Execute()
            Next

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula uses the same user code as the DELETE and INSERT, so the
            ' report reads only the rows written just above.
            Ds_Formula_Relatorio = "{SRE_TMP_NFE_CONSULTA_DESTINADAS.CD_USUARIO} = " & Codigo_Usuario
            Centra_Relatorio("rel_NFE_Consulta_Destinadas.lay", "NF-e Destinadas.", "NF-e Destinadas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens this form's permission row for the current user. When insert, delete and alter are all
    ''' False, it appends a read-only suffix to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's client-side cursor location.
                .CursorLocation = 3
                Dim sQuery As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sQuery)

                sQuery = String.Empty

                ' Reads the fields of the current row of the recordset that Abrir_RecordSet opened
                ' for this form and user.
                If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And
                   TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Icons are taken by position from the main form's shared image list, so reordering that list
    ''' changes which picture each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

            btn_Atualizar_NSU.Image = frm_Principal.img_Menus.Images(119)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and sends the distribution request, then parses the saved response. If no certificate
    ''' name can be found, it stops quietly before the loading indicator starts.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' The NSU box is forced to a number before its text is placed in the request; for
            ' example, a blank box sends 0.
            If Not IsNumeric(txt_NrUltimo_NSU.Text) Then txt_NrUltimo_NSU.Text = 0

            Dim Wb_Nfe As New nfe

            ' A certificate name is needed only when the central certificate service is off. A
            ' name already held in Ds_Nome_Certificado is reused, so the picker in Busca_Nome_X509
            ' appears at most until one is chosen.
            If Not CentralCertificadosServico.ObterUsoCentralCertificados = True Then
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = Wb_Nfe.Busca_Nome_X509
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If
                End If
            End If

            ' Paired with Loading_Fim, which Ler_Notas_Fiscais calls on both its early exit and
            ' its normal end.
            Loading_Inicia(False)

            ' The request carries the branch CNPJ, the state code that UF_N derives from the state
            ' shown on the main status bar, and the NSU typed by the user.
            Wb_Nfe.XML_Consulta_Documentos_Download(Nr_CNPJ_Filial, Wb_Nfe.UF_N(frm_Principal.st_UF.Text), txt_NrUltimo_NSU.Text)

            ' Sends the prepared request with the chosen certificate to the address that
            ' WS_Endereco returns for NFeDistribuicaoDFE.
            Wb_Nfe.Ws_Documento_Download_Distribuicao(Ds_Nome_Certificado, Wb_Nfe.WS_Endereco("NFeDistribuicaoDFE", Nothing, 0), 9)

            ' Reads the response from the per-user file on disk rather than from a return value.
            Ler_Notas_Fiscais()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the per-user response file into resNFe rows. Each docZip entry is base64-decoded and
    ''' passed to Decompress.Unzip, and the resulting XML is read either as a resNFe summary or as a
    ''' full nfeProc. Rows go into NFE_Dest, which is then shown through Carregar_Grid and
    ''' Formata_Campos.
    ''' </summary>
    Sub Ler_Notas_Fiscais()
        Try
            ' With no response file, it only closes the loading indicator; the grid and totals
            ' stay as KeyDown and Formata_Campos left them.
            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml") Then
                Loading_Fim(False)
                Exit Sub
            End If

            ' Empties this folder before any parsing starts.
            DiversosExtrair.LimparDiretorio(My.Application.Info.DirectoryPath + "\NFe\loteDistDFeInt\")

            Dim listDocsZipados As New List(Of String)
            ' The file name carries the user code, which is the same key the report uses in its
            ' temporary table.
            Dim xmlDoc As XDocument = XDocument.Load(My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml")
            Dim ns As XNamespace = xmlDoc.Root.Name.Namespace

            Dim xdocLoteDistDFeInt As XElement = xmlDoc.Descendants(ns + "loteDistDFeInt").FirstOrDefault()

            ' Collects every docZip element anywhere in the response, in the namespace of the
            ' response root.
            Dim docZips As List(Of XElement) = xmlDoc.Descendants(ns + "docZip").ToList()

            ' Iterating the XElement list as String converts each element to its text, which is
            ' the base64 payload. A payload that is not valid base64 throws, and the Catch then
            ' abandons the remaining entries.
            For Each docZip As String In docZips
                Dim decompressed As String = Decompress.Unzip(Convert.FromBase64String(docZip))
                listDocsZipados.Add(decompressed)
            Next

            If listDocsZipados.Count > 0 Then

                Dim nsd As XNamespace = xmlDoc.Root.Name.Namespace
                Dim buscaAutorizacao As String = ""

                For Each xml As String In listDocsZipados

                    Dim xdoc As XDocument = XDocument.Parse(xml)

                    ' nsd takes the namespace name of the outer response root, not of the unzipped
                    ' document, so ns and nsd hold the same namespace. Inner elements are found
                    ' only when they use that namespace.
                    nsd = xmlDoc.Root.Name.NamespaceName

                    ' d1 and d2 are deferred queries: each Count and ElementAtOrDefault call walks
                    ' xdoc again.
                    Dim d1 = From xml_linq As XElement In xdoc.Descendants(nsd + "resNFe")

                    Dim d2 = From xml_linq As XElement In xdoc.Descendants(nsd + "nfeProc")

                    ' Only a document with exactly one resNFe is read, so the loop runs once with
                    ' idx 0. Documents with none or several are skipped.
                    If d1.Count = 1 Then

                        For idx As Long = 0 To d1.Count - 1

                            ' Counts existing rows with the same access key; a non-zero count
                            ' means the document is skipped below.
                            Dim qtde = Aggregate n In NFE_Dest Where n.chNFe = d1.ElementAtOrDefault(idx).Descendants(ns + "chNFe").Value Into Count()
                            ' Value on the Descendants sequence gives the first match's text, or
                            ' Nothing when the document has no chNFe.
                            Dim chNFe As String = d1.ElementAtOrDefault(idx).Descendants(ns + "chNFe").Value

                            If chNFe IsNot Nothing Then
                                ' Looks up the manifest event text stored for this key with return
                                ' status 135. Single quotes in the key are doubled before it is
                                ' placed in the SQL. The text becomes the row's cSitConf.
                                buscaAutorizacao = Funcoes.retornarValorConsulta(Of String)(String.Format(" SELECT DS_EVENTO FROM SEL_NFE_MANIFESTO_DESTINATARIO WHERE NR_CHAVE_NFE = '{0}' AND CD_STATUS_RETORNO_MDE = 135", Replace(chNFe, "'", "''")), Nothing, False)
                            End If

                            ' Turns a missing event into an empty string, so cSitConf is never
                            ' Nothing.
                            If buscaAutorizacao = Nothing Then
                                buscaAutorizacao = String.Empty
                            End If

                            If qtde = 0 Then
                                ' Arguments follow the resNFe constructor order. The raw cSitNFe
                                ' and tpNF codes are mapped to text by the property setters, and
                                ' chNFe is passed twice because the nNF setter takes characters 26
                                ' to 34 of the key. Images 147, 60 and 148 fill the download,
                                ' manifest and import columns.
                                NFE_Dest.Add(New resNFe(d1.ElementAtOrDefault(idx).Descendants(ns + "nProt").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "cSitNFe").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "dhRecbto").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "digVal").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "vNF").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "tpNF").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "dhEmi").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "IE").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "xNome").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "CNPJ").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "chNFe").Value, d1.ElementAtOrDefault(idx).Descendants(ns + "chNFe").Value, buscaAutorizacao, frm_Principal.img_Menus.Images(147), frm_Principal.img_Menus.Images(60), frm_Principal.img_Menus.Images(148)))
                            End If

                        Next

                    End If

                    ' A full nfeProc document is handled the same way, but the situation comes
                    ' from cStat instead of cSitNFe.
                    If d2.Count = 1 Then

                        For idx2 As Long = 0 To d2.Count - 1

                            Dim qtde = Aggregate n In NFE_Dest Where n.chNFe = d2.ElementAtOrDefault(idx2).Descendants(ns + "chNFe").Value Into Count()
                            Dim chNFe As String = d2.ElementAtOrDefault(idx2).Descendants(ns + "chNFe").Value

                            If chNFe IsNot Nothing Then
                                buscaAutorizacao = Funcoes.retornarValorConsulta(Of String)(String.Format(" SELECT DS_EVENTO FROM SEL_NFE_MANIFESTO_DESTINATARIO WHERE NR_CHAVE_NFE = '{0}' AND CD_STATUS_RETORNO_MDE = 135", Replace(chNFe, "'", "''")), Nothing, False)
                            End If

                            If buscaAutorizacao = Nothing Then
                                buscaAutorizacao = String.Empty
                            End If

                            If qtde = 0 Then
                                ' cStat 100 is passed as code 1 and shows as "Autorizada"; any
                                ' other status, for example 110, is passed as 2 and shows as
                                ' "Denegada".
                                NFE_Dest.Add(New resNFe(d2.ElementAtOrDefault(idx2).Descendants(nsd + "nProt").Value, IIf(d2.ElementAtOrDefault(idx2).Descendants(nsd + "cStat").Value = 100, 1, 2), d2.ElementAtOrDefault(idx2).Descendants(nsd + "dhRecbto").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "digVal").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "vNF").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "tpNF").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "dhEmi").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "IE").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "xNome").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "CNPJ").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "chNFe").Value, d2.ElementAtOrDefault(idx2).Descendants(nsd + "chNFe").Value, buscaAutorizacao, frm_Principal.img_Menus.Images(147), frm_Principal.img_Menus.Images(60), frm_Principal.img_Menus.Images(148)))
                            End If

                        Next

                    End If

                    xdoc = Nothing

                Next

                ' This runs only when at least one document was unzipped. It reloads DS_NSU from
                ' the configuration table, filtered by company and branch, so the box shows the value
                ' stored there after the service call.
                txt_NrUltimo_NSU.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name,
                                                                   "DS_NSU",
                                                                   "TBL_NFE_CONFIGURACOES",
                                                                   "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            End If

            ' Assigns the same list instance, so a new search always shows the unfiltered result
            ' even if a filter was applied before.
            DataSource_Grid = NFE_Dest

            Carregar_Grid()

            ' Formats the totals that Carregar_Grid just wrote, and turns blank labels into 0 when
            ' nothing was loaded.
            Formata_Campos()

            Loading_Fim(False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Binds DataSource_Grid through Bs_Pesquisa, sorts it by emission date, then recomputes the
    ''' three totals from the rows now bound.
    ''' </summary>
    Private Sub Carregar_Grid()

        Try

            Bs_Pesquisa.DataSource = DataSource_Grid
            nav_Bar.BindingSource = Bs_Pesquisa
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            If dgv_Pesquisa.RowCount > 0 Then
                ' Ordena_Grid then binds the grid straight to the list; the navigator stays on
                ' Bs_Pesquisa.
                Ordena_Grid(dgv_Pesquisa, dgv_Pesquisa.Rows.Item(0).Cells("dEmi").ColumnIndex, "dEmi", DataSource_Grid)
            End If

            If dgv_Pesquisa.RowCount > 0 Then
                ' Each row carries only its own amount in the VL_TOTAL fields, so summing them
                ' gives the totals. For example, an Entrada of 100.50 and a Saída of 200 give
                ' 300.5 overall, 100.5 incoming and 200 outgoing; Formata_Campos then pads these
                ' to two decimals.
                lbl_VlTotal.Text = CStr(DataSource_Grid.Sum(Function(d) CDbl(d.VL_TOTAL_GERAL)))
                lbl_VlTotal_Saida.Text = CStr(DataSource_Grid.Sum(Function(d) CDbl(d.VL_TOTAL_SAIDA)))
                lbl_VlTotal_Entrada.Text = CStr(DataSource_Grid.Sum(Function(d) CDbl(d.VL_TOTAL_ENTRADA)))
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Every column name used here must exist among the designer columns; a missing name throws and
    ''' is reported by the Catch.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns("nNF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("chNFe").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("dEmi").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("xNome").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("IE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("tpNF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("vNF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Load runs this before any binding, so the grid keeps its designer columns instead of
            ' generating one column per resNFe property.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_NFe_Consulta_Documentos_Destinados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the form's function keys. Toolbar buttons send the same keys, so a
    ''' click and a keystroke follow one path. Each action runs only when Shift is not held.
    ''' </summary>
    Private Sub frm_NFe_Consulta_Documentos_Destinados_KeyDown(ByVal sender As Object,
                                                               ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Discards the previous result before searching. DataSource_Grid still points at
                ' the old list until Ler_Notas_Fiscais rebinds it.
                NFE_Dest = New List(Of resNFe)
                ' The labels are blanked and Formata_Campos then turns them into formatted zeros,
                ' so totals read 0 until the new rows arrive.
                lbl_VlTotal.Text = ""
                lbl_VlTotal_Saida.Text = ""
                lbl_VlTotal_Entrada.Text = ""
                e.Handled = False
                Nr_Tentativas = 0
                Formata_Campos()
                Localizar()
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_NFe_Consulta_Documentos_Destinados_KeyPress(sender As System.Object,
                                                                e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Turns the configured search key code into SendKeys brace syntax and replays it, so
            ' the KeyDown handler does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object,
                                e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the configured help key. The shown KeyDown handler has no branch for Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object,
                                     e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object,
                               e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The setup order is permissions, toolbar tips, icons, saved form settings, focus helper,
    ''' header alignment and field formatting. The branch CNPJ and last NSU are then read by company
    ''' and branch code.
    ''' </summary>
    Private Sub frm_NFe_Consulta_Documentos_Destinados_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            Alinha_Header()
            Formata_Campos()

            If Not IsNumeric(txt_NrUltimo_NSU.Text) Then txt_NrUltimo_NSU.Text = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            Application.DoEvents()

            Nr_CNPJ_Filial = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name,
                                                           "NR_CPFCNPJ",
                                                           "SEL_EMPRESAS_FILIAIS_PESQUISA",
                                                           "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            ' Replaces the value set just above with the NSU stored for this company and branch.
            ' Localizar and the box's Validating handler turn a non-numeric value back into 0.
            txt_NrUltimo_NSU.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name,
                                                           "DS_NSU",
                                                           "TBL_NFE_CONFIGURACOES",
                                                           "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcado Dados."
            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Dados."
            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrUltimo_NSU_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrUltimo_NSU.GotFocus
        ComFocus(Me, txt_NrUltimo_NSU, "Último NSU.", 0)
    End Sub
    Private Sub txt_NrUltimo_NSU_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrUltimo_NSU.KeyPress
        ' NumerosP filters each typed character, so the NSU box takes only what that function lets
        ' through.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrUltimo_NSU_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrUltimo_NSU.LostFocus
        SemFocus(Me, txt_NrUltimo_NSU, 1)
    End Sub
    Private Sub txt_NrUltimo_NSU_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrUltimo_NSU.Validating
        Try
            ' A blank or non-numeric NSU becomes 0 when focus leaves, and any error icon on the
            ' box is cleared.
            If Not IsNumeric(txt_NrUltimo_NSU.Text) Then txt_NrUltimo_NSU.Text = 0
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrUltimo_NSU, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_CellMouseClick(sender As Object,
                                            e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.CellMouseClick
        Try

            ' Reset first because CellMouseMove may have left the hand cursor over a link column.
            Me.Cursor = Cursors.Default

            ' The cases are positions in the designer's Columns collection, not display positions.
            ' Dragging columns does not change them, but adding or removing a designer column
            ' does. Cases 11 to 13 are IM_DOWNLOAD, IM_MANIFESTO and IM_IMPORTAR. Any error in
            ' this handler is reported through Trata_Erros.
            Select Case e.ColumnIndex
                Case 2
                    ' Records this form as the caller before another form is opened from here.
                    Variaveis.frm_Nome = Me.Name
                    ' Clipboard.SetText raises an error on a null or empty key; the Catch
                    ' then reports it.
                    Clipboard.SetText(dgv_Pesquisa.CurrentRow.Cells("chNFe").Value)
                    Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
                Case 11
                    Download_XML()
                Case 12
                    Manifesto_NFE()
                Case 13
                    ' The entry form is disposed so the next call builds a fresh instance; the
                    ' chosen access key is handed over through this form's Tag.
                    Variaveis.frm_Nome = Me.Name
                    frm_NotaFiscal_Entrada.Dispose()
                    Me.Tag = dgv_Pesquisa.CurrentRow.Cells("chNFe").Value
                    CentraMDIFilho(frm_Principal, frm_NotaFiscal_Entrada, 4)

            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.CellMouseMove
        ' The same column indexes as the click handler; both places must change together if
        ' designer columns move.
        If e.ColumnIndex = 2 Or e.ColumnIndex = 11 Or e.ColumnIndex = 12 Or e.ColumnIndex = 13 Then
            Me.Cursor = Cursors.Hand
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Puts the three total labels and the value range boxes into the "Standard" format, with
    ''' thousands separators and two decimals in the current culture. Any non-numeric text becomes 0
    ''' first, so "abc" shows as 0.00.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(lbl_VlTotal.Text) Then lbl_VlTotal.Text = 0
            If Not IsNumeric(lbl_VlTotal_Entrada.Text) Then lbl_VlTotal_Entrada.Text = 0
            If Not IsNumeric(lbl_VlTotal_Saida.Text) Then lbl_VlTotal_Saida.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0

            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            lbl_VlTotal.Text = Format(lbl_VlTotal.Text, "Standard")
            lbl_VlTotal_Entrada.Text = Format(lbl_VlTotal_Entrada.Text, "Standard")
            lbl_VlTotal_Saida.Text = Format(lbl_VlTotal_Saida.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Requests the full XML of the selected row's access key through nfe, using the same
    ''' certificate lookup as Localizar.
    ''' </summary>
    Private Sub Download_XML()

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim wb_nfe As New nfe

            If Not CentralCertificadosServico.ObterUsoCentralCertificados = True Then
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = wb_nfe.Busca_Nome_X509
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If
                End If
            End If

            ' Builds the download request from the branch CNPJ, the current row's access key and
            ' the NSU box.
            wb_nfe.XML_Download_NFE(0, Nr_CNPJ_Filial, dgv_Pesquisa.CurrentRow.Cells("chNFe").Value, 1, txt_NrUltimo_NSU.Text)

            ' Sends it with the certificate to the NFeDistribuicaoDFE address for that same key.
            wb_nfe.WS_Download_NFE(Ds_Nome_Certificado, wb_nfe.WS_Endereco("NFeDistribuicaoDFE", Nothing, 0), dgv_Pesquisa.CurrentRow.Cells("chNFe").Value, 8)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the manifest form for the selected row unless its manifest text already blocks it. The
    ''' access key must be numeric before the form opens.
    ''' </summary>
    Private Sub Manifesto_NFE()

        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' Rows whose cSitConf is "Confirmada", "Desconhecida" or "Não Realizada" cannot be
            ' manifested again; any other text, including an empty one, goes on.
            Select Case dgv_Pesquisa.CurrentRow.Cells("cSitConf").Value
                Case "Confirmada", "Desconhecida", "Não Realizada"
                    MsgBox("Situação não Permite Manifestar NF-e.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
            End Select

            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("chNFe").Value) Then
                Variaveis.frm_Nome = Me.Name
                ' An instance that is still alive is disposed so the detail form opens fresh for
                ' the new row.
                If Not frm_NFE_Manifesto_Destinatario.IsDisposed Then
                    frm_NFE_Manifesto_Destinatario.Dispose()
                End If
                Centra_Detalhamento(frm_NFE_Manifesto_Destinatario, 1)
            Else
                MsgBox("Chave da NF-e deve ser Informada para Lançamento de Manifesto Eletrônico!", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Pesquisa_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.ColumnHeaderMouseClick
        Try
            ' Sorts by the clicked column's name. Unlike the other handlers, the Catch here
            ' discards errors without reporting them.
            Ordena_Grid(dgv_Pesquisa, e.ColumnIndex, dgv_Pesquisa.Columns(e.ColumnIndex).Name, DataSource_Grid)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sorts the bound list in place with DadosComparer and rebinds the grid. The list is typed
    ''' Object and Sort is called late-bound, so the argument must be a List(Of resNFe). The
    ''' direction comes from Sort_DataGrid for the clicked column.
    ''' </summary>
    Public Sub Ordena_Grid(ByVal DataGrid As DataGridView,
                         ByVal Indice_Coluna As Integer,
                         ByVal Ds_Coluna As String,
                         ByVal Objeto_Lista As Object)

        Dim strongSortOrder As SortOrder = Sort_DataGrid(Indice_Coluna, DataGrid)

        Dim comparer As IComparer(Of resNFe) = New DadosComparer(Ds_Coluna, strongSortOrder)

        ' Sorts the caller's list in place, so DataSource_Grid keeps the new order, and NFE_Dest
        ' does too when it is the same instance.
        Objeto_Lista.Sort(comparer)

        ' Clearing first makes the grid read the list again; assigning the same instance a second
        ' time would not refresh the rows.
        DataGrid.DataSource = Nothing

        DataGrid.DataSource = Objeto_Lista

        ' Set after rebinding so the glyph shows on the column that was just sorted.
        DataGrid.Columns(Indice_Coluna).HeaderCell.SortGlyphDirection = strongSortOrder

    End Sub
    ''' <summary>
    ''' Tints whole rows: cancelled documents in MistyRose, and rows whose manifest text is not "Sem
    ''' Manifestação" in PaleTurquoise. The row style is changed while cells are painted.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting

        Try
            If dgv_Pesquisa.Columns.Item(e.ColumnIndex).Name = "cSitNFe" Then
                If e.Value IsNot Nothing Then
                    Dim cSitNFe As String = e.Value.ToString()
                    Select Case cSitNFe
                        Case "Cancelada"
                            Me.dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                    End Select
                End If
            ElseIf dgv_Pesquisa.Columns.Item(e.ColumnIndex).Name = "cSitConf" Then
                If e.Value IsNot Nothing Then
                    Dim cSitNFe As String = e.Value.ToString()
                    ' An empty cSitConf also differs from "Sem Manifestação", so rows with no
                    ' stored manifest event are tinted too.
                    If cSitNFe <> "Sem Manifestação" Then
                        Me.dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.PaleTurquoise
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NSU_Click(sender As System.Object, e As System.EventArgs) Handles btn_NSU.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' Opens the NSU search form, passing this form's name as the caller.
            Centra_Pesquisa(frm_PesqNSU_NFe, Me.Name, False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_NSU_Click(sender As System.Object, e As System.EventArgs) Handles btn_Atualizar_NSU.Click

    End Sub
    Private Sub txt_VlInicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.GotFocus
        ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub
    Private Sub txt_VlInicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus
        SemFocus(Me, txt_VlInicial, 1)
    End Sub
    Private Sub txt_VlInicial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives both the typed character and the box's current text, so each keystroke
        ' can be judged against what is already entered.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating

        Try

            ' Editing the initial value always overwrites the final value with it, so a single
            ' value filters one amount until the final box is changed.
            txt_VlFinal.Text = txt_VlInicial.Text

            Formata_Campos()

            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFinal_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.GotFocus
        ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub
    Private Sub txt_VlFinal_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.LostFocus
        SemFocus(Me, txt_VlFinal, 1)
    End Sub
    Private Sub txt_VlFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating

        Try

            Formata_Campos()

            ' Both boxes are already formatted numbers here, so CDbl can read them. A final value
            ' below the initial one only shows an error icon; focus is still allowed to leave.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub
    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Mirrors the initial document number into the final box, so one number filters a
            ' single document unless the final box is changed.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumento_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub
    Private Sub txt_NrDocumento_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        Try
            ' A blank final number takes the initial number, giving a range of one document.
            If Trim(txt_NrDocumento_Final.Text) = "" Then
                txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub
    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub
    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        ' Numeros filters the keystrokes; Format_Data in Validating decides whether the date is
        ' valid.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEmissao_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                ' An invalid date cancels validation and keeps focus in the box. A valid one is
                ' copied to the final date, and a blank initial date clears the final one.
                If Not Funcoes.Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            Else
                txt_DtEmissao_Final.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub
    Private Sub txt_DtEmissao_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub
    Private Sub txt_DtEmissao_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEmissao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try

            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                If Not Funcoes.Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                Else
                    ' A final date earlier than the initial one shows an error icon without
                    ' cancelling validation.
                    If CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' A blank final box always fails IsDate, so it takes the initial date.
                If Not IsDate(txt_DtEmissao_Final.Text) Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Emitente_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Emitente.GotFocus
        ComFocus(Me, txt_Emitente, "Emitente da NF-e.", 0)
    End Sub
    Private Sub txt_Emitentel_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Emitente.LostFocus
        SemFocus(Me, txt_Emitente, 1)
    End Sub
    ''' <summary>
    ''' Rebuilds the visible list from the full result each time, so filters do not stack across
    ''' clicks. The LINQ query is composed step by step and runs once at ToList.
    ''' </summary>
    Private Sub btn_Filtrar_Dados_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filtrar_Dados.Click

        Try

            ' With no search result there is nothing to filter; the grid is left as it is.
            If NFE_Dest.Count <= 0 Then
                MsgBox("NENHUMA INFORMAÇÃO A FILTRAR NA PESQUISA!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Formata_Campos()

            DataSource_Grid = NFE_Dest

            Dim results = From Dados_Atuais In DataSource_Grid Select Dados_Atuais

            If Trim(txt_Emitente.Text) <> "" Then
                ' Uses VB Like, so the text is a pattern: "*LTDA*" matches any name containing
                ' LTDA, while text without wildcards must match the whole name.
                results = From Dados_Atuais In results Where Dados_Atuais.xNome Like txt_Emitente.Text
            End If

            ' Both dates must parse before the date range applies. dEmi is always stored as
            ' dd/MM/yyyy by the resNFe setter.
            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                results = From Dados_Atuais In results Where Convert.ToDateTime(Dados_Atuais.dEmi) >= Convert.ToDateTime(txt_DtEmissao_Inicial.Text) And Convert.ToDateTime(Dados_Atuais.dEmi) <= Convert.ToDateTime(txt_DtEmissao_Final.Text)
            End If

            ' The value range applies only when the final value is above zero. With an initial
            ' 100.00 and a final 500.00, rows with vNF from 100 to 500 are kept, both ends
            ' included. vNF is read with Val, which expects a dot decimal as in the service XML.
            If CDbl(txt_VlFinal.Text) > 0 Then
                results = From Dados_Atuais In results Where Val(Dados_Atuais.vNF) >= CDbl(txt_VlInicial.Text) And Val(Dados_Atuais.vNF) <= CDbl(txt_VlFinal.Text)
            End If

            ' Applies when a final document number is set; a blank initial number reads as 0
            ' through Val.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                results = From Dados_Atuais In results Where Val(Dados_Atuais.nNF) >= Val(txt_NrDocumento_Inicial.Text) And Val(Dados_Atuais.nNF) <= Val(txt_NrDocumento_Final.Text)
            End If

            ' Creates a new list, so sorting the filtered view does not reorder NFE_Dest.
            DataSource_Grid = results.ToList()

            Carregar_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Orders resNFe rows by the grid column name given at construction. Descending order is made
    ''' by swapping the operands rather than negating the result.
    ''' </summary>
    Public Class DadosComparer
        Implements IComparer(Of resNFe)
        Private memberName As String = String.Empty
        Private currentSortOrder As SortOrder = SortOrder.None
        Public Sub New(strMemberName As String, sortingOrder As SortOrder)
            memberName = strMemberName
            currentSortOrder = sortingOrder
        End Sub
        ''' <summary>
        ''' Known names compare their own property, and vNF is compared as a number through Val:
        ''' "1500.00" sorts after "200.00". Any other name, including dEmi, chNFe, IE and cSitConf,
        ''' falls to the Case Else and sorts by emission date.
        ''' </summary>
        Public Function Compare(x As resNFe, y As resNFe) As Integer Implements IComparer(Of resNFe).Compare

            Dim returnValue As Integer = 1
            Select Case memberName
                Case "cSitNFe"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = x.cSitNFe.CompareTo(y.cSitNFe)
                    Else
                        returnValue = y.cSitNFe.CompareTo(x.cSitNFe)
                    End If
                Case "tpNF"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = x.tpNF.CompareTo(y.tpNF)
                    Else
                        returnValue = y.tpNF.CompareTo(x.tpNF)
                    End If
                Case "xNome"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = x.xNome.CompareTo(y.xNome)
                    Else
                        returnValue = y.xNome.CompareTo(x.xNome)
                    End If
                Case "vNF"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = Val(x.vNF).CompareTo(Val(y.vNF))
                    Else
                        returnValue = Val(y.vNF).CompareTo(Val(x.vNF))
                    End If
                Case "CNPJ"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = x.CNPJ.CompareTo(y.CNPJ)
                    Else
                        returnValue = y.CNPJ.CompareTo(x.CNPJ)
                    End If
                Case "nNF"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = x.nNF.CompareTo(y.nNF)
                    Else
                        returnValue = y.nNF.CompareTo(x.nNF)
                    End If
                Case "dhRecbto"
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = x.dhRecbto.CompareTo(y.dhRecbto)
                    Else
                        returnValue = y.dhRecbto.CompareTo(x.dhRecbto)
                    End If
                ' dEmi must be in dd/MM/yyyy, which is exactly what the dEmi setter stores; text
                ' in any other shape makes ParseExact throw.
                Case Else
                    If currentSortOrder = SortOrder.Ascending Then
                        returnValue = Date.ParseExact(x.dEmi, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture).CompareTo(Date.ParseExact(y.dEmi, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                    Else
                        returnValue = Date.ParseExact(y.dEmi, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture).CompareTo(Date.ParseExact(x.dEmi, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                    End If
            End Select

            Return returnValue

        End Function
    End Class

    ''' <summary>
    ''' One summary row per access key, bound directly to the grid. The setters turn raw service
    ''' codes into display text and dates into fixed formats, and the constructor computes the row's
    ''' own totals. Backing fields start as empty strings, so a property that is never set reads as
    ''' "".
    ''' </summary>
    <Serializable()>
    Public Class resNFe
        Private _nProt As String = ""
        Private _cSitNFe As String = ""
        Private _dhRecbto As String = ""
        Private _digVal As String = ""
        Private _vNF As String = ""
        Private _tpNF As String = ""
        Private _dhEmi As String = ""
        Private _IE As String = ""
        Private _xNome As String = ""
        Private _CNPJ As String = ""
        Private _chNFe As String = ""
        Private _nNF As String = ""
        Private _nNSU As String = ""
        Private _cSitConf As String = ""
        Private _IM_DOWNLOAD As Image
        Private _IM_MANIFESTO As Image
        Private _IM_IMPORTAR As Image

        ''' <summary>
        ''' Public fields starting at "0". Calcula_Totais adds this row's amount to one or two of
        ''' them once, so each holds only this row's contribution.
        ''' </summary>
        Public VL_TOTAL_GERAL As String = "0"
        Public VL_TOTAL_ENTRADA As String = "0"
        Public VL_TOTAL_SAIDA As String = "0"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Arguments go through the property setters, so the code mapping, date formatting and nNF
        ''' extraction all happen here. The setters that parse or convert, dhRecbto, dEmi and nNF,
        ''' throw on input they cannot read, and the New call then fails. tpNF and vNF are set
        ''' before Calcula_Totais, which depends on both.
        ''' </summary>
        Public Sub New(_nProt As String, _cSitNFe As String, _dhRecbto As String, _digVal As String, _vNF As String, _tpNF As String, _dhEmi As String, _IE As String, _xNome As String, _CNPJ As String, _chNFe As String, _nNF As String, _sitConf As String, _IM_DOWNLOAD As Image, _IM_MANIFESTO As Image, _IM_IMPORTAR As Image)
            nProt = _nProt
            dhRecbto = _dhRecbto
            digVal = _digVal
            cSitNFe = _cSitNFe
            vNF = _vNF
            tpNF = _tpNF
            dEmi = _dhEmi
            IE = _IE
            xNome = _xNome
            CNPJ = _CNPJ
            chNFe = _chNFe
            nNF = _nNF
            cSitConf = _sitConf
            IM_MANIFESTO = _IM_MANIFESTO
            IM_DOWNLOAD = _IM_DOWNLOAD
            IM_IMPORTAR = _IM_IMPORTAR
            Calcula_Totais()
        End Sub

        ''' <summary>
        ''' Splits the amount by direction. With vNF "1234.56" and tpNF code "0" (shown as Entrada),
        ''' VL_TOTAL_GERAL and VL_TOTAL_ENTRADA become 1234.56 and VL_TOTAL_SAIDA stays 0. Any tpNF
        ''' other than "Entrada", including one left empty, counts as outgoing.
        ''' </summary>
        Private Sub Calcula_Totais()
            Try
                ' Val reads vNF with a dot decimal whatever the culture, while CDbl and CStr
                ' round-trip the running total in the current culture.
                VL_TOTAL_GERAL = CStr(CDbl(VL_TOTAL_GERAL) + Val(vNF))
                Select Case tpNF
                    Case "Entrada"
                        VL_TOTAL_ENTRADA = CStr(CDbl(VL_TOTAL_ENTRADA) + Val(_vNF))
                    Case Else
                        VL_TOTAL_SAIDA = CStr(CDbl(VL_TOTAL_SAIDA) + Val(_vNF))
                End Select
            Catch ex As Exception
                Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
            End Try
        End Sub

        Public Property IM_MANIFESTO As Image
            Get
                Return _IM_MANIFESTO
            End Get
            Set(value As Image)
                _IM_MANIFESTO = value
            End Set
        End Property

        Public Property IM_DOWNLOAD As Image
            Get
                Return _IM_DOWNLOAD
            End Get
            Set(value As Image)
                _IM_DOWNLOAD = value
            End Set
        End Property

        Public Property IM_IMPORTAR As Image
            Get
                Return _IM_IMPORTAR
            End Get
            Set(value As Image)
                _IM_IMPORTAR = value
            End Set
        End Property

        Public Property IE As String
            Get
                Return _IE
            End Get
            Set(value As String)
                _IE = value
            End Set
        End Property

        Public Property xNome As String
            Get
                Return _xNome
            End Get
            Set(value As String)
                _xNome = value
            End Set
        End Property

        Public Property cSitConf As String
            Get
                Return _cSitConf
            End Get
            Set(value As String)
                _cSitConf = value
            End Set
        End Property

        Public Property CNPJ As String
            Get
                Return _CNPJ
            End Get
            Set(value As String)
                _CNPJ = value
            End Set
        End Property

        Public Property cSitNFe As String
            Get
                Return _cSitNFe
            End Get
            Set(value As String)
                ' Codes 1, 2 and 3 become Autorizada, Denegada and Cancelada. Any other value
                ' leaves the previous text, which is "" for a new row. CellFormatting relies on
                ' the exact text "Cancelada".
                Select Case value
                    Case "1"
                        _cSitNFe = "Autorizada"
                    Case "2"
                        _cSitNFe = "Denegada"
                    Case "3"
                        _cSitNFe = "Cancelada"
                End Select
            End Set
        End Property

        Public Property tpNF As String
            Get
                Return _tpNF
            End Get
            Set(value As String)
                ' Code 0 becomes "Entrada" and 1 becomes "Saída"; any other value leaves the text
                ' unchanged, and Calcula_Totais then counts the row as outgoing.
                Select Case value
                    Case "0"
                        _tpNF = "Entrada"
                    Case "1"
                        _tpNF = "Saída"
                End Select
            End Set
        End Property

        Public Property vNF As String
            Get
                Return _vNF
            End Get
            Set(value As String)
                _vNF = value
            End Set
        End Property

        Public Property dhRecbto As String
            Get
                Return _dhRecbto
            End Get
            Set(value As String)
                ' CDate parses the service timestamp, and the value is stored as dd/MM/yyyy
                ' HH:mm:ss text.
                _dhRecbto = Format(CDate(value), "dd/MM/yyyy HH:mm:ss")
            End Set
        End Property

        Public Property digVal As String
            Get
                Return _digVal
            End Get
            Set(value As String)
                _digVal = value
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes the _dhEmi field. The time is dropped so that the comparer and the date
        ''' filter can read the value back as dd/MM/yyyy.
        ''' </summary>
        Public Property dEmi As String
            Get
                Return _dhEmi
            End Get
            Set(value As String)
                _dhEmi = Format(CDate(value), "dd/MM/yyyy")
            End Set
        End Property

        Public Property chNFe As String
            Get
                Return _chNFe
            End Get
            Set(value As String)
                _chNFe = value
            End Set
        End Property

        Public Property nNF As String
            Get
                Return _nNF
            End Get
            Set(value As String)
                ' Takes nine characters starting at position 26 and drops leading zeros through
                ' CDbl. In a key whose characters 26 to 34 are "000004512", nNF becomes "4512". A
                ' key shorter than 26 characters gives an empty string, and CDbl then throws.
                _nNF = CStr(CDbl(Mid(value, 26, 9)))
            End Set
        End Property

        Public Property nProt As String
            Get
                Return _nProt
            End Get
            Set(value As String)
                _nProt = value
            End Set
        End Property
    End Class
End Class
