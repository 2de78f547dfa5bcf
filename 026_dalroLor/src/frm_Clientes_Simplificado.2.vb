' Partial form code for a simplified customer record. It fills the screen from a
' Mivorio.ViaCep.Endereco value or from data returned through the ObterDadosCliente event, loads
' toolbar images from the main form, and sets button and field states from a permission row.
' TbPermissoes is shared state. Get_Permissao_User_OLD opens it for this form and the current
' user, and Controla_Botoes and Relatorio then read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags,
' so it must be opened first. Several methods show progress text in the main form's status bar and
' pass any exception, with the method name, to Trata_Erros instead of letting it escape.
Imports System.Data.SqlClient
Imports Mivorio.Api.Simplificado
Imports Mivorio.Empresarial.Utilitarios.Constantes


Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies an address lookup result into the CEP, street, district and complement boxes; the
    ''' number, e-mail and other boxes are left as they are.
    ''' </summary>
    Public WriteOnly Property Endereco As Mivorio.ViaCep.Endereco
        Set(value As Mivorio.ViaCep.Endereco)
            txt_CEP.Text = value.CEP
            txt_Endereco.Text = value.Logradouro
            txt_Bairro.Text = value.Bairro
            txt_Complemento.Text = value.Complemento
        End Set
    End Property

    ''' <summary>
    ''' Runs the shared form configuration first and only then copies customer data in, so the
    ''' customer values are the last thing written to the boxes.
    ''' </summary>
    Private Sub CarregarConfiguracoesFormulario()

        Carrega_Configuracoes_Formulario(Me)

        CarregarDadosCliente()

    End Sub

    Private Sub CarregarDadosCliente()

        Dim dadosCliente As DadosClienteSimplificado

        ' Handlers of ObterDadosCliente supply the data; if dadosCliente is still Nothing
        ' afterwards, no box is touched.
        RaiseEvent ObterDadosCliente(dadosCliente)

        If Not (IsNothing(dadosCliente)) Then

            txt_CEP.Text = dadosCliente.Cep
            txt_Complemento.Text = dadosCliente.Complemento
            txt_Email.Text = dadosCliente.Email
            ' The same name fills both the entity and trade-name boxes, and InscricaoMunicipal
            ' goes into txt_IE.
            txt_Entidade.Text = dadosCliente.Nome
            txt_Fantasia.Text = dadosCliente.Nome
            txt_NrCNPJ.Text = dadosCliente.CnpjCpf
            txt_Numero.Text = dadosCliente.EnderecoNumero
            txt_IE.Text = dadosCliente.InscricaoMunicipal

            ' District and street are only overwritten when non-empty, so values already in those
            ' boxes, for example from the Endereco property, survive a blank field.
            If (Not (String.IsNullOrEmpty(dadosCliente.Bairro))) Then
                txt_Bairro.Text = dadosCliente.Bairro
            End If

            If (Not (String.IsNullOrEmpty(dadosCliente.Endereco))) Then
                txt_Endereco.Text = dadosCliente.Endereco
            End If

        End If

    End Sub

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Ds_Sql As String = ""

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = 3         'ADO_UseClient

                ' Looks up the permission row for this form's Name and the current user;
                ' Controla_Botoes and Relatorio later read the same TbPermissoes row.
                Ds_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                         "(DS_NOMEFORM = '" & Me.Name & "') AND " &
                         "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_Sql)

                Ds_Sql = String.Empty

                ' When include, delete and alter are all False, the title gets a read-only suffix;
                ' if any one is True, the title is unchanged.
                If .Fields("X_INCLUIR").Value = False And
               .Fields("X_EXCLUIR").Value = False And
               .Fields("X_ALTERAR").Value = False Then
                    Me.Text &= " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            ' Images are taken by fixed position in the main form's shared list; if the list is
            ' shorter than one of these indexes, that assignment throws, buttons after it get no
            ' image and earlier ones keep theirs.
            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = My.Forms.frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = My.Forms.frm_Principal.img_Menus.Images(10)
            btn_Importar_Doc.Image = My.Forms.frm_Principal.img_Menus.Images(60)
            btn_SRF.Image = My.Forms.frm_Principal.img_Menus.Images(82)
            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without any of the three rights, fields are locked and the four editing buttons
            ' disabled whatever Comando is; values other than 1, 3 and 4 change nothing except the
            ' final status text.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1

                        ' NOVO

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            ' Habilita_Campo(1) goes with enabling Salvar, here and in edit mode;
                            ' Habilita_Campo(2) goes with the read-only states.
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                            btn_SRF.Enabled = False

                        End If

                        Call Configura_Campos(Me)

                        ' Both snapshots are reset to one element, so the first save after Novo
                        ' finds Vetor_Dados_Anterior.Length = 1 and writes no change history; it
                        ' only captures the starting snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Novo and Editar stay disabled and Cancelar enabled whether or not
                        ' inclusion is allowed.
                        btn_Novo.Enabled = False

                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        X_Localizou = False
                        Ds_UF = ""
                        X_ESTRANGEIRA = False

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        txt_DescCampo = ""

                        Call Formata_Campos()

                    Case 3

                        ' EDITAR

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            ' In edit mode, Delete follows X_EXCLUIR; without X_ALTERAR, this case
                            ' changes nothing.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")

                            ValidarBotaoBuscarCep()

                        End If

                    Case 4

                        ' GRAVAR

                        Call Habilita_Campo(2, Me)

                        Call Formata_Campos()

                        X_Localizou = False

                        ' After saving, Novo and Editar are re-enabled only when the matching
                        ' right is present.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        ' Takes the screen snapshot after saving. Change history for
                        ' TBL_ENTIDADES, keyed by lbl_Cod.Text, is written only when the earlier
                        ' snapshot has more than one element; the current snapshot then becomes
                        ' the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' A non-numeric code means the record has no code yet, so it is saved first; if it is
            ' still not numeric, the report is abandoned, because the filter needs the code.
            If (Not (IsNumeric(lbl_Cod.Text))) Then
                Call Gravar(0)

                If (Not (IsNumeric(lbl_Cod.Text))) Then
                    Exit Sub
                End If

            ElseIf (TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                btn_Editar.Enabled = False) Then

                ' With alter rights and Editar disabled, as Controla_Botoes leaves it in new and
                ' edit modes, the user is asked whether to save before printing; answering No
                ' prints without saving.
                If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) =
                    MsgBoxResult.Yes) Then
                    Call Gravar(0)
                End If

            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            ' Restricts the report to this customer; for example, code 15 gives
            ' {SEL_CLIENTES.CD_ENTIDADE} = 15.
            Ds_Formula_Relatorio = "{SEL_CLIENTES.CD_ENTIDADE} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Clientes.lay", "RELAÇÃO DE CLIENTES CADASTRADOS.", "Relatório de Clientes Cadastrados")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Carrega_Configuracoes_Empresa()

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Tabela As ADODB.Recordset = New ADODB.Recordset
            Dim Ds_Sql As String

            With Tabela

                .ActiveConnection = CnBanco
                .CursorLocation = 3         'ADO_UseClient

                ' Reads the current company's settings for automatic customer advance accounts
                ' into X_Gera_Conta_Adto and Cod_Conta_CTB_Adto.
                Ds_Sql = "SELECT X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO, " &
                         "CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO " &
                         "FROM DBO.TBL_EMPRESAS " &
                         "WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Ds_Sql)

                Ds_Sql = String.Empty

                X_Gera_Conta_Adto = .Fields("X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value

                ' A NULL or non-numeric account column gives an empty code instead of an error.
                If IsNumeric(.Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value) = True Then
                    Cod_Conta_CTB_Adto = .Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value
                Else
                    Cod_Conta_CTB_Adto = ""
                End If

                ' Closes the recordset and drops the reference once both values have been copied
                ' out.
                .Close()

            End With

            Tabela = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

End Class
