' Handles the NF-e import form's input events: fetching a document by its 44-character access key,
' choosing an XML file or folder, setting a destination on every grid row, ticking or clearing
' rows for import, and validating the invoice series code against the database. Only the
' access-key path goes on to call Importar_XML; the file and folder buttons just fill
' ed_ArquivoXML. Destination menu items rewrite DS_DESTINO on each row and then call
' VerificaExisteCompras. Selecting a grid row reloads the item grid. Handlers wrapped in Try pass
' exceptions to Trata_Erros with the method name appended.
Imports System.ComponentModel

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches and imports an NF-e by its key. A key that is not exactly 44 characters long is
    ''' ignored without a message, so a pasted 43-character key does nothing.
    ''' </summary>
    Private Sub btn_Download_NFE_Click(sender As System.Object, e As System.EventArgs) Handles btn_Download_NFE.Click
        Try
            Dim XNFe As nfe

            If Len(Me.txt_Chave_NFE.Text) <> 44 Then
                Exit Sub
            Else
                XNFe = New nfe

                ' A certificate name is needed only when the central certificate service is not in
                ' use. If none is stored yet, Busca_Nome_X509 supplies one and it is kept in
                ' Variaveis, so later clicks skip the lookup. A blank result ends the click before
                ' any download call.
                If Not Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then
                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                        Variaveis.Ds_Nome_Certificado = XNFe.Busca_Nome_X509()

                        If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                            Exit Sub
                        End If
                    End If
                End If

                ' XML_Download_NFE runs before WS_Download_NFE, and both use the key typed in
                ' txt_Chave_NFE.
                XNFe.XML_Download_NFE(0, Nr_CNPJ_Filial, txt_Chave_NFE.Text, 1, 0)

                XNFe.WS_Download_NFE(Variaveis.Ds_Nome_Certificado, XNFe.WS_Endereco("NFeDistribuicaoDFE", Nothing, 0), txt_Chave_NFE.Text, 8)

                ' The import runs only if a file named after the key, such as <key>.xml, exists
                ' under NFe\Download\Recepcao in the application folder. If it is absent, the
                ' click ends silently.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Download\" & "Recepcao" & "\" & txt_Chave_NFE.Text & ".xml") Then
                    ed_ArquivoXML.Text = My.Application.Info.DirectoryPath & "\NFe\Download\" & "Recepcao" & "\" & txt_Chave_NFE.Text & ".xml"

                    ' ed_ArquivoXML is set first, so the box shows the same path that Importar_XML
                    ' receives.
                    Importar_XML(ed_ArquivoXML.Text)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts a folder path, not a file, into ed_ArquivoXML. Cancelling the dialog leaves the earlier
    ''' text in place.
    ''' </summary>
    Private Sub btn_Diretorio_XML_Click(sender As Object, e As EventArgs) Handles btn_Diretorio_XML.Click
        Try
            Dim FolderBD As New FolderBrowserDialog

            If FolderBD.ShowDialog() = DialogResult.OK Then
                ed_ArquivoXML.Text = FolderBD.SelectedPath
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Arquivo_XML_Click(sender As Object, e As EventArgs) Handles btn_Arquivo_XML.Click
        Try
            Dim Arquivo As String

            Dim FDlg As New OpenFileDialog

            FDlg.Title = "Selecione o Arquivo NF-e"

            ' A non-blank Ds_Caminho_NFE is created if it is missing, so the dialog can open
            ' there. Otherwise the dialog starts in the application folder.
            If Trim(Ds_Caminho_NFE) <> "" Then
                If Not System.IO.Directory.Exists(Ds_Caminho_NFE) Then
                    System.IO.Directory.CreateDirectory(Ds_Caminho_NFE)
                End If

                FDlg.InitialDirectory = Ds_Caminho_NFE
            Else
                FDlg.InitialDirectory = My.Application.Info.DirectoryPath
            End If

            FDlg.Filter = "Documento (*.xml) |*.xml"

            If FDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Obtém o nome do Arquivo selecionado
                Arquivo = FDlg.FileName

                ed_ArquivoXML.Text = Arquivo
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every row to Compras whatever its X_IMPORTAR tick. With an empty grid the loop is
    ''' skipped, but VerificaExisteCompras still runs.
    ''' </summary>
    Private Sub mnu_Destino_Compras_Click(sender As Object, e As EventArgs) Handles mnu_Destino_Compras.Click
        Try
            Dim i As Long

            For i = 0 To dgv_Pesquisa.RowCount - 1
                dgv_Pesquisa.Rows(i).Cells("DS_DESTINO").Value = "Compras"
            Next

            Call VerificaExisteCompras()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Destino_Outras_Click(sender As Object, e As EventArgs) Handles mnu_Destino_Outras.Click
        Try
            Dim i As Long

            For i = 0 To dgv_Pesquisa.RowCount - 1
                dgv_Pesquisa.Rows(i).Cells("DS_DESTINO").Value = "Outras NF"
            Next

            Call VerificaExisteCompras()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other two destinations, Faturamento also blanks colOrdemCompra on every row.
    ''' </summary>
    Private Sub mnu_Destino_Faturamento_Click(sender As Object, e As EventArgs) Handles mnu_Destino_Faturamento.Click
        Try
            Dim i As Long

            For i = 0 To dgv_Pesquisa.RowCount - 1
                dgv_Pesquisa.Rows(i).Cells("DS_DESTINO").Value = "Faturamento"

                dgv_Pesquisa.Rows(i).Cells("colOrdemCompra").Value = ""
            Next

            Call VerificaExisteCompras()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            Dim i As Long

            For i = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.Rows(i).Cells("xImportado").Value = "NÃO" Then
                    dgv_Pesquisa.Rows(i).Cells("X_IMPORTAR").Value = 1
                End If

                TodosSelecionados = True
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the tick on every row, including the imported rows that btn_Todos leaves alone.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            Dim i As Long

            For i = 0 To dgv_Pesquisa.RowCount - 1
                dgv_Pesquisa.Rows(i).Cells("X_IMPORTAR").Value = 0
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Try
            ' Keeps Carrega_Grid_Itens from running when the grid has no rows.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            Carrega_Grid_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus
        ComFocus(Me, Me.txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus
        SemFocus(Me, Me.txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        ' Replaces each typed character with the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            ' A key matching Cd_Campo_Pesq opens the same series search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SerieNF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the series code against the active series of the current company and branch. An empty
    ''' box shows the required-field error but does not cancel, so focus can still leave. Only a
    ''' numeric code with no matching row sets e.Cancel.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If (txt_SerieNF.Text = "") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lbl_SerieNF.Text = ""

                Exit Sub
            Else
                ' Text equal to txt_DescCampo is accepted without a query.
                If txt_SerieNF.Text = txt_DescCampo Then
                    Exit Sub
                Else
                    ' Non-numeric text, for example "A1", clears the label and shows the required
                    ' message, with neither a query nor a cancel.
                    If IsNumeric(txt_SerieNF.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."

                        ' DoEvents lets the status text repaint before the query blocks the UI
                        ' thread.
                        Application.DoEvents()

                        Dim Rst As New ADODB.Recordset
                        Dim Sql As String

                        With Rst
                            .ActiveConnection = CnBanco

                            ' With a client-side cursor, RecordCount gives the actual row count
                            ' that the zero test below relies on.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Sql = "SELECT CD_SINTEGRA, DS_SERIE, DS_ESPECIE_NF, X_DIGITACAO_RETROATIVA" &
                                  " FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS" &
                                  " WHERE CD_SERIE = " & txt_SerieNF.Text &
                                  " AND CD_FILIAL = " & Codigo_Filial &
                                      " AND CD_EMPRESA = " & Codigo_Empresa &
                                " AND X_ATIVO = 1"

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

                            Sql = String.Empty

                            If .RecordCount = 0 Then

                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                                e.Cancel = True
                            Else
                                ' An empty message clears any earlier error icon. The label then
                                ' shows DS_SERIE from the first matching row.
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                                lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                            End If

                            .Close()

                            Rst = Nothing
                        End With
                    Else
                        lbl_SerieNF.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click
        Try
            ' frm_Nome is set to this form's name before the series search opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_ArquivoXML_GotFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.GotFocus
        ' Unlike txt_SerieNF, this box passes 0 to ComFocus and 1 to SemFocus.
        Call ComFocus(Me, ed_ArquivoXML, "Arquivo XML da NF-e.", 0)
    End Sub

    Private Sub ed_ArquivoXML_LostFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.LostFocus
        Call SemFocus(Me, ed_ArquivoXML, 1)
    End Sub

End Class
