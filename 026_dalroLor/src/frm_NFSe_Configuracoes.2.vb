' Loads one NFSe configuration record from the SEL_NFSE_CONFIGURACOES view into the form's
' controls, resets the form for a new record, and turns keyboard shortcuts and toolbar clicks into
' those actions. Each toolbar button only sends its mapped key with SendKeys, and the KeyDown
' handler sends every key to Novo, Gravar, Localizar, Relatorio, Alterar, Excluir, Cancelar or
' Close. Localizar reads the shared Codigo_Pesquisado and clears it once the query is built, so
' each search loads one record. The ADO recordset TbNFeConfiguracoes is shared by Localizar, Novo
' and FormClosed, and FormClosed also closes and releases TbPermissoes.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Translations
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Bibliotecas
Imports nMivorio.Tools
Imports nMivorio.Utils
Imports nMivorio.Utils.Extensions
Imports Mivorio.Empresarial.Design
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Comum
Imports dalroLor.My.Resources
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_NFSe_Configuracoes
    Inherits Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum ModoBotao As Byte
        Novo = 1
        Localizar = 4
    End Enum

#Region "Rotinas"

    ''' <summary>
    ''' Clears the form, queries the view by Codigo_Pesquisado, copies each column into its control,
    ''' then puts the buttons in Localizar mode. Columns read without an IsDBNull, IsNumeric or
    ''' IsDate guard must hold a value, because Convert.ToInt32 or arithmetic on DBNull throws and
    ''' sends control to Trata_Erros with the rest of the load skipped.
    ''' </summary>
    Private Sub Localizar()

        Try

            'Verificar se no Form que chamou esta rotina estão preenchidas as variaveis que determinam o Form de Origem e o ID do Registro Pesquisado
            If Codigo_Pesquisado = Nothing Then
                ' Leaving here before Type_Cast keeps whatever the form already shows.
                Exit Sub
            End If

            'Rotina de Limpeza
            Type_Cast(Me)

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbNFeConfiguracoes
                ' A State of 1 is ADO's adStateOpen; the earlier recordset is closed so the same
                ' object can be opened again.
                If .State = 1 Then .Close()

                ' The code is joined straight into the WHERE clause, so a code of 7 gives "...
                ' WHERE (CD_CONFIGURACAO = 7)".
                Dim sSQL As String = "SELECT * FROM DBO.SEL_NFSE_CONFIGURACOES WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                'Limpar Variavel para não prejudicar o proximo Display
                Codigo_Pesquisado = Nothing
                sSQL = String.Empty

                'Se não houver registros sai do procedimento
                If .RecordCount <= 0 Then
                    ' Ends the loading indicator begun above; buttons and the status text are not
                    ' updated on this path, and the form stays cleared.
                    Loading_Fim(False)
                    Exit Sub
                End If

                'Carrega os dados
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                If Not IsDBNull(.Fields("DS_SENHA").Value) Then txt_Senha.Text = .Fields("DS_SENHA").Value
                If Not IsDBNull(.Fields("DS_URL_NFSE").Value) Then txt_Sistema_NFSe.Text = .Fields("DS_URL_NFSE").Value
                If Not IsDBNull(.Fields("DS_CHAVE_NFSE").Value) Then txt_Chave_Acesso.Text = .Fields("DS_CHAVE_NFSE").Value
                If Not IsDBNull(.Fields("DS_TOKEN_TRANSMISSAO").Value) Then txtToken.Text = .Fields("DS_TOKEN_TRANSMISSAO").Value
                ' NR_AMBIENTE is stored from 1 while the combo counts from 0, so an ambiente of 2
                ' selects index 1.
                cmb_ImprimirBoleto.SelectedIndex = Convert.ToInt32(.Fields("NR_AMBIENTE").Value) - 1

                ' These flag columns map straight to the combo index, 0 to the first item and 1 to
                ' the second.
                cmb_Cancelar_Somente_Site.SelectedIndex = Convert.ToInt32(.Fields("X_CANCELA_NFSE_SOMENTE_SITE").Value)

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.SelectedIndex = Convert.ToInt32(.Fields("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").Value)
                If Not IsDBNull(.Fields("NR_INSCRICAO_MOBILIARIA").Value) Then txt_Inscricao_Mobiliaria.Text = .Fields("NR_INSCRICAO_MOBILIARIA").Value
                If Not IsDBNull(.Fields("DS_CODIGO_USUARIO_PERMISSAO_NFSE").Value) Then txt_Codigo_Usuario.Text = .Fields("DS_CODIGO_USUARIO_PERMISSAO_NFSE").Value
                If Not IsDBNull(.Fields("DS_CODIGO_CONTRIBUINTE_NFSE").Value) Then txt_Codigo_Contribuinte_RPS.Text = .Fields("DS_CODIGO_CONTRIBUINTE_NFSE").Value

                cmbUtilizarApi.SelectedIndex = Convert.ToInt32(.Fields("CD_UTILIZA_API").Value)

                cmb_Tipo_Tributacao_Prestador.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_TRIBUTACAO_PRESTADOR").Value)

                cmbConcatenarValorServico.SelectedIndex = Convert.ToInt32(.Fields("X_CONCATENAR_SERVICO_DISCRIMINACAO").Value)
                cmbConcatenarServicos.SelectedIndex = Convert.ToInt32(.Fields("X_CONCATENAR_SERVICOS").Value)

                ' The success text shows only when CD_UTILIZA_API is 2 and a certificate code is
                ' present; any other case sets an empty label.
                lbl_CadastradoSucesso.Text = If(Convert.ToInt32(.Fields("CD_UTILIZA_API").Value) = 2 AndAlso IsNumeric(.Fields("CD_CERTIFICADO_NOTA_FACIL").Value), "CADASTRADO COM SUCESSO!", "")

                ' The certificate password is stored enciphered and passes through
                ' criptografiaServico.Decifra before display; a null column gives an empty box.
                txtSenhaCertificado.Text = If(IsDBNull(.Fields("DS_SENHA_CERTIFICADO").Value), "", criptografiaServico.Decifra(.Fields("DS_SENHA_CERTIFICADO").Value))

                cmb_Incentivo_Cultural.SelectedIndex = Convert.ToInt32(.Fields("X_INCENTIVO_CULTURAL").Value)

                ' These codes are kept in form fields, not written to a control here.
                Me._codigoSimplesNacional = TbNFeConfiguracoes.Fields("NR_SIMPLES_NACIONAL").Value.ToString().ToInt()
                ' The numeric column is converted into the ENFSeSimplesNacionalAtividade enum.
                Me._codigoSimplesNacionalAtividade = TbNFeConfiguracoes.Fields("NR_SIMPLES_NACIONAL_ATIVIDADE").Value.ToString().ToInt().ToEnum(Of ENFSeSimplesNacionalAtividade)()

                ' A null regime selects index 0; a stored value is 1-based, so 3 selects index 2.
                cmbNrRegimeApuracao.SelectedIndex = If(IsDBNull(.Fields("NR_SIMPLES_NACIONAL_REGIME_APURACAO").Value), 0, .Fields("NR_SIMPLES_NACIONAL_REGIME_APURACAO").Value - 1)

                ' Kept as a nullable integer in a form field.
                Me._codigoRegimeEspecial = CType(TbNFeConfiguracoes.Fields("NR_REGIME_TRIBUTACAO").Value, Integer?)

                ' Also 1-based with no null guard: natureza 1 selects index 0.
                cmbNaturezaOperacao.SelectedIndex = .Fields("CD_NATUREZA_OPERACAO").Value - 1

                ' For the Nacional API the version list is loaded first so FindStringExact can
                ' match the stored version; with no match it returns -1, which leaves no item
                ' selected.
                If cmbUtilizarApi.SelectedIndex = ETipoApiNfse.Nacional Then
                    BuscarVersoesIdMinicipioNfse()
                    cmbVersaoNFSe.SelectedIndex = cmbVersaoNFSe.FindStringExact(CStr(TbNFeConfiguracoes.Fields("NR_VERSAO_SOFTWARE_NFSE").Value))
                ElseIf Not IsDBNull(.Fields("DS_SOFTWARE_NFSE").Value) AndAlso .Fields("DS_SOFTWARE_NFSE").Value = "GOVBR" Then
                    If .Fields("NR_VERSAO_SOFTWARE_NFSE").Value = "1.0" Then
                        cmbVersaoNFSe.SelectedIndex = 0
                    ElseIf .Fields("NR_VERSAO_SOFTWARE_NFSE").Value = "2.03" Then
                        cmbVersaoNFSe.SelectedIndex = 2
                    Else
                        cmbVersaoNFSe.SelectedIndex = 1
                    End If
                ElseIf (Not IsDBNull(.Fields("DS_SOFTWARE_NFSE").Value) AndAlso .Fields("DS_SOFTWARE_NFSE").Value = "COPLAN") Then
                    ' COPLAN always uses index 1, and any other software uses index 0.
                    cmbVersaoNFSe.SelectedIndex = 1
                Else
                    cmbVersaoNFSe.SelectedIndex = 0
                End If
                ' DBNull.ToString gives an empty string, so a null software column stores no name.
                dsSoftwareNFSe = CStr(.Fields("DS_SOFTWARE_NFSE").Value.ToString)

                ' The "Standard" format shows two decimals with group separators, so 6.5 displays
                ' as 6.50 in the current culture.
                txt_Aliquota_Simples_Nacional.Text = Format(CDbl(.Fields("AL_SIMPLES_NACIONAL").Value), "Standard")

                'Carrega Um ImageStream nas caixas de Edição de Imagens
                If Not IsDBNull(.Fields("IM_MUNICIPIO").Value) Then
                    Dim ArrBytFoto() As Byte
                    ArrBytFoto = .Fields("IM_MUNICIPIO").Value
                    Dim MS As New MemoryStream(ArrBytFoto)
                    ' Image.FromStream needs its stream open for the life of the image, so MS is
                    ' kept undisposed.
                    img_Foto.Image = Image.FromStream(MS)
                Else
                    ' A null image clears any picture left in the control.
                    img_Foto.Image = Nothing
                End If

                'Atualiza Barra de Status
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                ' Repaints the status bar again before the relationship labels are filled.
                Application.DoEvents()

                'Label com Usuario
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                'Relacionamento de Filial
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

            End With

            ' Ends the loading indicator before the buttons are switched, for the path where a
            ' record was found.
            Loading_Fim(False)

            'Variaveis para controle de Alterações
            If Me.ActiveControl IsNot Nothing Then
                'Carrega a Variavel txt_DescCampo para o Log de Dados
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Trata Botões
            Controla_Botoes(ModoBotao.Localizar)

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Errors from any step above land here, with the method name added to the message.
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                                Me.Name,
                                   Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A Comando of Nothing, which is 0 for a Byte, marks a user request: it needs btn_Novo enabled
    ''' and offers to save an edit in progress. A Comando of 2 also closes the open recordset before
    ''' the form is cleared and the buttons are set for a new record.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            'Define posicao quando chamar aela opção Novo
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            ' Novo(0) takes this branch as well, since Nothing and 0 are equal for a Byte.
            If Comando = Nothing Then

                ' Returning here leaves the "Aguarde..." status text in place.
                If Not btn_Novo.Enabled Then Exit Sub

                'Verifica se está em modo de edição para perguntar se deseja salvar o Registro Anterior
                If btn_Editar.Enabled = False Then

                    'Abre Mensagem perguntando o que fazer
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        'Seleciona o Menu Salvar
                        Gravar(Nothing)

                    End If

                End If

            End If

            'Se ouver recordset aberto dar um requery nele
            If Comando = 2 Then
                ' The recordset is closed only when it is open, so an already closed one raises no
                ' error.
                If TbNFeConfiguracoes.State = 1 Then TbNFeConfiguracoes.Close()
            End If

            'Rotina de Limpeza
            Type_Cast(Me)

            'Trata Botões
            Controla_Botoes(ModoBotao.Novo)

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                            Nothing)

        End Try
    End Sub

#End Region

#Region "Eventos do Form"

    ''' <summary>
    ''' Closes both recordsets, drops the references and hands the form to Libera_Form. An exception
    ''' on either recordset skips the steps after it.
    ''' </summary>
    Private Sub frm_NFSe_Configuracoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            With TbNFeConfiguracoes
                If .State = 1 Then .Close()
            End With

            'Libera Tabela Principal da Memória
            TbNFeConfiguracoes = Nothing

            'Encerrar a variavel TbPermissoes
            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            'Libera Tabela de Permissões da Memória
            TbPermissoes = Nothing

            ' Runs after both recordsets are released.
            Libera_Form(Me)

            'Tratamento de erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                    Me.Name,
                       Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Handles every toolbar action by key code; each shortcut fires only without Shift, and the
    ''' key codes come from the shared Cd_ variables that the toolbar buttons also send.
    ''' </summary>
    Private Sub frm_NFSe_Configuracoes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            'Atalho para o Botão Novo
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Passing Nothing takes Novo's user path, with the enabled check and the save
                ' prompt.
                Novo(Nothing)

                ' Focus goes to the branch field only when Novo left it enabled.
                If txt_Filial.Enabled Then txt_Filial.Focus()

                'Atalho para o Botão Salvar
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(Nothing)

                'Atalho para o Botão Pesquisar
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                ' A save is offered only when the user may alter records, an edit is in progress,
                ' and the shown code exists in TBL_NFSE_CONFIGURACOES.
                e.Handled = False

                'Verifica se está em modo de edição para perguntar se deseja salvar o Registro Anterior
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False AndAlso Verifica_Localizar(lbl_Cod.Text, "TBL_NFSE_CONFIGURACOES", "CD_CONFIGURACAO", Nothing) Then
                    'Abre Mensagem perguntando o que fazer
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        'Seleciona o Menu Salvar
                        Gravar(Nothing)
                    Else
                        ' Declining the save clears the validation marks so they don't block the
                        ' search below.
                        frm_Principal.ErrorProvider.Clear()
                    End If
                End If

                ' When Verifica_ErrorProvider reports true, the search form is not opened and the
                ' current record stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                'Chamada do Formulário de Pesquisa Genérico
                frm_Nome = Me.Name
                ' Localizar runs right after; it does nothing unless Codigo_Pesquisado holds a
                ' code.
                Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, Me.Name, False, False)
                Localizar()

                'Atalho para o Botão Imprimir
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                ' Relatorio handles the print shortcut.
                Relatorio()

                'Atalho para o Botão Editar
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                ' Alterar handles the edit shortcut.
                Alterar()

                'Atalho para o Botão Excluir
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                ' Excluir handles the delete shortcut.
                Excluir()

                'Atalho para o Botão Cancelar
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the branch field before Cancelar runs.
                If txt_Filial.Enabled Then txt_Filial.Focus()
                Cancelar()

                'Atalho para o Botão Informações de Tabela
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table and the view that feeds Localizar.
                Informacao_Tabelas(Me, "TBL_NFSE_CONFIGURACOES",
                                       "SEL_NFSE_CONFIGURACOES")

                'Atalho para o Botão Sair
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing raises FormClosed, which releases the recordsets.
                Me.Close()

            End If

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                     Me.Name,
                        Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form to move focus between controls.
    ''' </summary>
    Private Sub frm_NFSe_Configuracoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            'Rotina para tranferir foco entre controles
            Enter_Tab(Me, e)

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                    Me.Name,
                        Nothing)

        End Try
    End Sub

#End Region

#Region "Toolbar Geral"

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try

            ' Wraps the key name from Busca_Descricao_Tecla in braces, the SendKeys syntax for a
            ' named key such as {F5}, so the click runs the same KeyDown branch as the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                           Nothing)

        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            ' Sends the edit key, so Alterar runs through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                          Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            ' Sends the delete key, so Excluir runs through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                          Nothing)

        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            ' Only the search button records the calling form name before its key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                          Nothing)

        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            ' Sends the print key, so Relatorio runs through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                           Nothing)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            ' Sends the save key, so Gravar(Nothing) runs through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                           Nothing)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            ' Sends the cancel key, which moves focus and then calls Cancelar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                           Nothing)

        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            ' Cd_Ajuda has no branch in KeyDown here, so this handler only sends the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                           Nothing)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            ' Sends the table-information key, which opens Informacao_Tabelas for this table and
            ' view.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

            'Tratamento de Erros
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name,
                           Nothing)

        End Try
    End Sub

#End Region


End Class
