' Sets up the incoming invoice entry form's toolbar and field state from the current user's
' permission row and a requested mode. Get_Permissao_User_OLD opens TbPermissoes on a view
' filtered by form name and user code. Controla_Botoes then reads that row's X_INCLUIR, X_ALTERAR
' and X_EXCLUIR flags on every call. Mode 1 prepares a blank record with defaults, mode 3 locks
' and opens the current record for editing, and mode 4 returns to browsing and logs field changes
' between screen snapshots. Each routine sends exceptions to Trata_Erros with its own method name.
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The setter ignores Nothing, so _listaMarkup keeps its previous list instead of becoming
    ''' null.
    ''' </summary>
    Public Property ListaMarkup() As List(Of String)
        Get
            Return _listaMarkup
        End Get
        Set(ByVal value As List(Of String))
            If (value IsNot Nothing) Then
                _listaMarkup = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves TbPermissoes positioned on this form's permission row for the logged-in user, which
    ''' Controla_Botoes later reads without reopening it.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Sql As String = ""

            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient

            ' The row is matched on Me.Name, so renaming the form changes which permissions are
            ' found.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' Only the current row's flags are read. If the query returns no row, ADO raises on
            ' the field access, so control goes to Trata_Erros and the title gets no suffix.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons from the main form's shared image list by fixed index. The indices are
    ''' not sequential. An index past the end of frm_Principal.img_Menus throws, and every
    ''' assignment after it is skipped.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(21)
            btn_Gerar_Financeiro.Image = frm_Principal.img_Menus.Images(16)
            btn_CancelaNF.Image = frm_Principal.img_Menus.Images(22)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Ajustar.Image = frm_Principal.img_Menus.Images(70)
            btn_Importar_Dados.Image = frm_Principal.img_Menus.Images(71)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Markup.Image = frm_Principal.img_Menus.Images(20)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' TbPermissoes must already be open on a row before this runs, because every branch reads its
    ''' flags first.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With all three flags false, the fields and the four edit buttons are disabled and
            ' Comando is ignored, so no defaults are loaded and no change history is written.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' This check can only disable btn_Finalizar; nothing here enables it again.
                Dim usuario = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Usuarios.Usuario)($"CD_CODUSUARIO = {Variaveis.Codigo_Usuario}")

                If Not usuario.FinalizarCompra Then

                    btn_Finalizar.Enabled = False

                End If

                ' Comando values other than 1, 3 and 4 change only the Finalizar state and the
                ' status text.
                Select Case Comando

                    Case Is = 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        Call Configura_Campos(Me)
                        Call Set_Registro_Bloqueado(True, 0, TbNFEntrada, Me)

                        ' ReDim with bound 0 leaves one element. The next mode-4 call then sees
                        ' Vetor_Dados_Anterior.Length = 1, fails the > 1 test, and skips history
                        ' for a brand-new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Me.btnExibirOrdensCompra.Hide()

                        Vl_Icms_Nao_Somar_Total_NF = 0
                        Vl_Desconto_Itens = 0
                        ed_VlBase_ICMS.Text = 0
                        ed_VlBase_ICMS_Subst.Text = 0
                        ed_VlFunrural.Text = 0
                        ed_VlICMS.Text = 0
                        ed_VlICMS_Mono.Text = 0
                        txtVlICMSMonoRet.Text = 0
                        txtVlICMSMonoReten.Text = 0
                        ed_VlICMS_Subst.Text = 0
                        ed_VlIPI.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlTotalNF.Text = 0
                        Me.ed_VlICMSST_GNRE.Text = 0
                        ed_VlFcpSt.Text = 0
                        ed_VlFcp.Text = 0

                        ed_NrItens.Text = 0

                        txt_Ordem_Compra.Text = ""

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        txt_Filial.Text = Codigo_Filial
                        ' One CancelEventArgs is shared by the three Validating calls, and its
                        ' Cancel flag is never read, so a failed validation does not stop the
                        ' default setup.
                        Dim argsValidacao As New System.ComponentModel.CancelEventArgs
                        txt_Filial_Validating(Me, argsValidacao)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                        txt_Frete.Text = 1
                        txt_Frete_Validating(Me, argsValidacao)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()
                        ed_Status.Text = "1"
                        ed_Status_Validating(Me, argsValidacao)

                        ' Both dates come from the server clock rather than the local machine.
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        txt_DtEntrada.Text = Busca_DataHora_Servidor(1)

                        Call Get_Cotacao_Moeda()
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                        ControlarCamposHabilitadosSintegraSped(False)
                        Call Habilita_Desabilita_Campo_Nr_Tipo_CTe()

                        Cod_Nota_Faturamento_Devolucao = String.Empty
                        Cod_Nota_Emitida_Devolucao = String.Empty
                    Case Is = 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            ' The flag is reset here and again after setup, so any value set
                            ' during the steps in between is discarded.
                            X_Alterou_Valores = False

                            ' When the lock call returns True, the method exits before fields are
                            ' enabled and before the status is set to "Pronto.".
                            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) = True Then

                                Exit Sub

                            End If

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            ' Checks purchase orders linked to the record as part of opening it
                            ' for editing.
                            Call VerificarOrdensCompraVinculadas(True)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            ControlarCamposHabilitadosSintegraSped(True)

                            Call Habilita_Desabilita_Campo_Nr_Tipo_CTe()

                            btn_Cancelar.Enabled = True
                            X_Alterou_Valores = False

                        End If

                    Case Is = 4

                        ' Disables the fields and calls the lock routine with mode 2 before the
                        ' buttons are restored from the permission flags.
                        Call Habilita_Campo(2, Me)
                        Call Set_Registro_Bloqueado(True, 2, TbNFEntrada, Me)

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
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a fresh snapshot of the screen values to compare with the one
                        ' taken on the previous mode-4 call.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            ' Writes the differences for this record's code into the change
                            ' history of the TBL_COMPRAS_NOTAFISCAL_ENTRADA table.
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Arrays are references, so both names point to the same snapshot until
                        ' the next Carrega_Vetor_Dados_Tela call or ReDim.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select

            End If

            ' Reached only when no exception occurred and the mode-3 lock did not exit early.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
