' Loads one branch's row from the additional-data view into this form's text boxes, combos and
' labels, and falls back to the branch code and name already held when no row exists. Localizar
' shares the Tb_DadosAdicionais recordset with the close handler, which closes and drops it
' together with TbPermissoes. Localizar uses Codigo_Pesquisado as the search key and clears it
' once the query is sent. Every toolbar button sends the keystroke bound to its action, so clicks
' and shortcuts both go through the single KeyDown dispatcher. Each handler hands any exception to
' Trata_Erros along with its own method name.
Imports ADODB
Imports Mivorio.Empresarial.Design.Repository
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Fabrica
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Procs
Imports Mivorio.Empresarial.Utilitarios.Procs.Exporta

Partial Public Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the view for the branch in Codigo_Pesquisado and shows progress in the
    ''' main form's status bar.
    ''' </summary>
    Private Sub Localizar()
        Try
            Call Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents processes pending messages, so the status text is painted before the query
            ' blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_DadosAdicionais
                ' A State of 1 is ADO's open state, so a recordset left open by an earlier search
                ' is closed before it is reopened with the new query.
                If .State = 1 Then .Close()

                Dim Busca As String
                Busca = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS" &
                        " WHERE (CD_FILIAL = " & Codigo_Pesquisado & ")"

                .Open(Busca, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The search code is cleared as soon as the query is sent, so each search uses up
                ' the code that was set before it.
                Codigo_Pesquisado = Nothing
                Busca = String.Empty

                ' The check is <= 0, so both an empty result and the -1 that ADO reports when it
                ' cannot count take this branch. In that case the labels come from Cod_Filial and
                ' Desc_Filial, and the limits are formatted as zero. Controla_Botoes is not
                ' reached on this path.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    lbl_Cod.Text = Cod_Filial
                    lbl_Filial.Text = Desc_Filial

                    Call Formata_Campos()

                    Exit Sub
                End If

                ' These guards leave a control's earlier text in place when the column is null or
                ' not numeric, because nothing is cleared before filling.
                If IsNumeric(.Fields("CD_FILIAL").Value) Then lbl_Cod.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("VL_MINIMO_PEDIDO_PJ").Value) Then txt_LimitePJ.Text = .Fields("VL_MINIMO_PEDIDO_PJ").Value
                If IsNumeric(.Fields("VL_MINIMO_PEDIDO_PF").Value) Then txt_LimitePF.Text = .Fields("VL_MINIMO_PEDIDO_PF").Value
                If IsNumeric(.Fields("CD_RESPONSAVEL_MAPAS_PF").Value) Then txt_RespMapas_PF.Text = .Fields("CD_RESPONSAVEL_MAPAS_PF").Value

                '--------------------------------
                'Endereco Demais Arquivos
                If Not IsDBNull(.Fields("DS_ENDERECO_FTP_DEMAIS_ARQUIVOS").Value) Then txt_Endereco_Demais_Arquivos.Text = .Fields("DS_ENDERECO_FTP_DEMAIS_ARQUIVOS").Value

                '--------------------------------
                'Destino das NFe
                If Not IsDBNull(.Fields("DS_ENDERECO_FTP_NFE").Value) Then txt_Endereco_NFE.Text = .Fields("DS_ENDERECO_FTP_NFE").Value

                '--------------------------------
                'Destino das CTe
                If Not IsDBNull(.Fields("DS_ENDERECO_FTP_CTE").Value) Then txt_Endereco_CTE.Text = .Fields("DS_ENDERECO_FTP_CTE").Value

                '--------------------------------
                'Usuario FTP
                If Not IsDBNull(.Fields("DS_USUARIO_FTP").Value) Then txt_Usuario.Text = .Fields("DS_USUARIO_FTP").Value

                '--------------------------------
                'Senha FTP
                If Not IsDBNull(.Fields("DS_SENHA_FTP").Value) Then txt_Senha.Text = .Fields("DS_SENHA_FTP").Value

                '--------------------------------
                'Endereco Entrega Embalagens
                If Not IsDBNull(.Fields("DS_ENDERECO_ENTREGA_EMBALAGEM").Value) Then txt_Endereco_Entrega_Embalagem.Text = .Fields("DS_ENDERECO_ENTREGA_EMBALAGEM").Value

                '--------------------------------
                'Mapas Pessoa Fisica
                If Not IsDBNull(.Fields("DS_GRUPO_IX_MAPAS_PF").Value) Then txt_Grupo_Outros.Text = .Fields("DS_GRUPO_IX_MAPAS_PF").Value
                ' Text columns are copied only when not DBNull, since assigning DBNull to Text
                ' would throw.
                If Not IsDBNull(.Fields("NR_LICENCA_MAPAS_PF").Value) Then txt_NrCLF.Text = .Fields("NR_LICENCA_MAPAS_PF").Value
                If Not IsDBNull(.Fields("DS_GRUPO_PRINCIPAL_MAPAS_PF").Value) Then cmb_Grupo_Principal.Text = .Fields("DS_GRUPO_PRINCIPAL_MAPAS_PF").Value


                ' Connection settings for the SKC database. The port is guarded with IsNumeric
                ' like the other numeric columns.
                If Not IsDBNull(.Fields("DS_BANCO_DADOS_SKC").Value) Then txt_Database_SKC.Text = .Fields("DS_BANCO_DADOS_SKC").Value
                If Not IsDBNull(.Fields("DS_SENHA_SKC").Value) Then txt_Senha_SKC.Text = .Fields("DS_SENHA_SKC").Value
                If Not IsDBNull(.Fields("DS_USUARIO_SKC").Value) Then txt_Usuario_SKC.Text = .Fields("DS_USUARIO_SKC").Value
                If IsNumeric(.Fields("NR_PORTA_SKC").Value) Then txt_Porta_SKC.Text = .Fields("NR_PORTA_SKC").Value
                If Not IsDBNull(.Fields("DS_ENDERECO_SERVIDOR_SKC").Value) Then txt_Endereco_Servidor_SKC.Text = .Fields("DS_ENDERECO_SERVIDOR_SKC").Value

                ' Dates are shown with the default conversion, unlike the BASF start date below,
                ' which is forced to dd/MM/yyyy.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Each flag column becomes a list index through Convert.ToInt32. For example, true
                ' becomes 1 and selects the second item. A null flag makes Convert throw, so the
                ' catch ends the load and the remaining controls stay unset.
                cmb_Pasta_FTP_NFE_CNPJ.SelectedIndex = Convert.ToInt32(.Fields("X_ENDERECO_FTP_NFE_CNPJ").Value)
                cmb_Grava_NFE_FTP.SelectedIndex = Convert.ToInt32(.Fields("X_GRAVA_XML_NFE_FTP").Value)
                cmb_Grava_CTE_FTP.SelectedIndex = Convert.ToInt32(.Fields("X_GRAVA_XML_CTE_FTP").Value)
                cmb_Nome_Arquivos.SelectedIndex = .Fields("NR_NOME_ARQUIVOS").Value
                cmb_Grupo_I.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_I_MAPAS_PF").Value)
                cmb_Grupo_II.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_II_MAPAS_PF").Value)
                cmb_Grupo_III.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_III_MAPAS_PF").Value)
                cmb_Grupo_IV.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_IV_MAPAS_PF").Value)
                cmb_Grupo_V.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_V_MAPAS_PF").Value)
                cmb_Grupo_VI.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_VI_MAPAS_PF").Value)
                cmb_Grupo_VII.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_VII_MAPAS_PF").Value)
                cmb_Grupo_VIII.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_VIII_MAPAS_PF").Value)
                cmb_Grupo_IX.SelectedIndex = Convert.ToInt32(.Fields("X_GRUPO_IX_MAPAS_PF").Value)
                cmbIntegracaoAgco.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_AGCO").Value)
                ' FindString returns the first item that begins with the stored value, or -1. For
                ' example, a stored 12 with no item starting with "12" gives -1, and the next line
                ' then falls back to the first item.
                cmb_Media_Meses_Estoque_Minimo.SelectedIndex = cmb_Media_Meses_Estoque_Minimo.FindString(.Fields("NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO").Value)

                If cmb_Media_Meses_Estoque_Minimo.SelectedIndex = -1 Then cmb_Media_Meses_Estoque_Minimo.SelectedIndex = 0

                ' This uses the same prefix match and index-0 fallback as the stock-minimum month
                ' average above.
                cmb_Indice_Calcular_Estoque_Maximo.SelectedIndex = cmb_Indice_Calcular_Estoque_Maximo.FindString(.Fields("NR_INDICE_CALCULAR_ESTOQUE_MAXIMO").Value)

                If cmb_Indice_Calcular_Estoque_Maximo.SelectedIndex = -1 Then cmb_Indice_Calcular_Estoque_Maximo.SelectedIndex = 0

                ' The date is formatted explicitly, so it shows as day/month/year whatever the
                ' machine's culture.
                If Not IsDBNull(.Fields("DT_INICIAL_BASF").Value) Then txt_DtInicialBasf.Text = Format(CDate(.Fields("DT_INICIAL_BASF").Value), "dd/MM/yyyy")

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The creating and updating logins and the descriptions come from the view's
                ' joined columns, and each is copied only when not DBNull.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_RESPONSAVEL_MAPAS_PF").Value) Then lbl_RespMapas_PF.Text = .Fields("DS_RESPONSAVEL_MAPAS_PF").Value
            End With

            Call Loading_Fim(False)
            ' The button state is set here only after a row was loaded. The empty path exits
            ' before this point.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error text joins the exception message with the current method name, found
            ' through reflection, so the report names the routine that failed.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Numeric limits are normalised to display form. Anything not numeric, including an empty box,
    ''' becomes 0 first, so Format always gets a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_LimitePF.Text) Then txt_LimitePF.Text = 0
            If Not IsNumeric(txt_LimitePJ.Text) Then txt_LimitePJ.Text = 0

            ' Standard format gives two decimals and group separators from the current culture.
            ' For example, 1234.5 becomes 1,234.50 under en-US and 1.234,50 under pt-BR, and 0
            ' becomes 0.00 under en-US.
            txt_LimitePF.Text = Format(txt_LimitePF.Text, "Standard")
            txt_LimitePJ.Text = Format(txt_LimitePJ.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the company type for Codigo_Empresa into Cod_Tipo_Empresa.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Dim Busca As String
            Dim Tb_Dados As New ADODB.Recordset
            With Tb_Dados
                .ActiveConnection = ConexaoBd.CnBanco
                ' A CursorLocation of 3 is ADO's client-side cursor.
                .CursorLocation = 3

                Busca = "SELECT CD_MODELO, NR_TIPO_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Dados, Busca)

                Busca = String.Empty
                ' The first row is read without checking for EOF. If no company matches, reading
                ' the field raises an error, the catch reports it, and Cod_Tipo_Empresa keeps its
                ' previous value.
                Cod_Tipo_Empresa = .Fields("NR_TIPO_EMPRESA").Value
                .Close()
            End With
            Tb_Dados = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shared recordset is closed only if its State is 1 (open) and then released, before
    ''' Libera_Form is handed the form.
    ''' </summary>
    Private Sub frm_Filial_Dados_Adicionais_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()

            Tb_DadosAdicionais = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches shortcut keys to the form's actions. Every branch requires Shift not to be held,
    ''' and it exits after the first match, so one key press runs at most one action.
    ''' </summary>
    Private Sub frm_Filial_Dados_Adicionais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Gravar is called with Nothing as its argument.
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(Nothing)

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves to the PJ limit box, if it is enabled, before Cancelar runs.
                If txt_LimitePJ.Enabled = True Then txt_LimitePJ.Focus()

                Call Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name and the view name that Localizar reads from.
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "SEL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing the form raises FormClosed, which releases the recordsets.
                Me.Close()

                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Dados_Adicionais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Like every button below, this sends the key bound to its action, wrapped in braces for
    ''' SendKeys, so the click follows the same path as the shortcut.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the key bound to Cd_Ajuda. Unlike the other buttons' keys, it has no matching
            ' branch in the KeyDown dispatcher above.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the Cd_InfoTab key, which the dispatcher routes to Informacao_Tabelas.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the Cd_Sair key, which closes the form through the dispatcher.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
