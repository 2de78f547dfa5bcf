' Sets up the form on load and keeps several combo boxes filled with the right code lists. The
' load handler sets the tab order, resolves a database context, applies user permissions and
' company settings, then picks the ISSQN taxation list from the branch's configured NFS-e software
' and, for some software, from the municipality code returned by BuscarNfse. After that it shows
' or hides controls by state and by the API mode read from the NFS-e configuration, binds the
' TbCME recordset to the shared connection, and calls Novo(0). All of these steps read shared
' globals (Codigo_Empresa, Codigo_Filial, Codigo_Usuario, CnBanco) and write progress to
' frm_Principal's status bar. The small Set* helpers each clear a combo before refilling it, so
' calling one again replaces its list instead of adding to it.
Imports System.Net.Http
Imports System.Windows.Forms
Imports ADODB
Imports AutoMapper
Imports Newtonsoft.Json
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.DAL
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.BD.Enumeradores.NFe.MainAC.Enumerados
Imports Mivorio.SuporteOnline

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

Private Sub frm_CME_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim st_Valor As String
    ' The manager is built outside the Try, so a failure in its constructor is not handled by this
    ' method's Catch.
    Dim controle As New nMivorio.TabOrder.TabOrderManager(Me)

    Try
        '*****************************************
        '*   Configurando e ativando os TAB ORDER   *
        '******************************************
        controle.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
        ' The context is resolved from the shared Ninject kernel and stored in the form field for
        ' later use; this runs before any other setup step.
        _contexto = IoC.Kernel.Get(Of BancoContexto)()

        ' Only user code 0 keeps the two stock-update buttons visible; any other user has them
        ' hidden before permissions are applied.
        If Codigo_Usuario <> 0 Then
            btn_Atualizar_Estoque_Faturamento.Visible = False
            btn_Atualizar_Estoque_OutrasNF.Visible = False
        End If

        ' Permissions are applied before the menu hints and before any later step changes
        ' visibility, so the later steps can override what this call set.
        Get_Permissao_Usuario(TbPermissoes, Me)
        Dicas_BarraMenu(Me, bar_Menu)

        Dim configuracoes_empresa As New DataSet
        configuracoes_empresa = Get_Configuracoes_Empresa()
        If (configuracoes_empresa.Tables.Count > 0) Then
            If (configuracoes_empresa.Tables(0).Rows.Count > 0) Then
                ' Runs only when the first table has at least one row, and only that first row is
                ' read. The column is turned into text and passed to CInt, so non-numeric text
                ' raises an error and jumps to the Catch, which skips every later step.
                RamoAtividadeEmpresa = CInt(configuracoes_empresa.Tables(0).Rows(0).Item("NR_TIPO_EMPRESA").ToString)
            End If
        End If


        ' The NFS-e configuration for the current company and branch is stored in a form field; it
        ' is not used again in this handler.
        _configuracaoNfse = New FaturamentoRepositorio().ObterConfiguracaoNfse(Codigo_Empresa, Codigo_Filial)

        ' DoEvents lets the status bar repaint before the lookup below, which blocks the UI
        ' thread.
        frm_Principal.st_Status.Text = "Aguarde... Verificando Software Validador NFS-e."
        Application.DoEvents()

        ' The filter is built by joining the numeric branch and company codes into the text, so
        ' the lookup returns that branch's single configured software value.
        Dim softwareNfse As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                       Me.Name, "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS",
                                       "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa,
                                       "", "")

        ' Each branch below fills the taxation combo for one software value. A value that matches
        ' no case leaves the combo as the designer built it.
        Select Case softwareNfse
            Case "PRÓPRIO DO MUNICÍPIO", "PUBLICA"

                ' Both values share one lookup of the municipality code. A code that matches none
                ' of the cases below does not clear the combo, so its designer items stay.
                nfse = BuscarNfse()
                ' In most of these lists the leading number does not match the item's position.
                ' For example, the first item of the first list is "50", so the position alone
                ' does not give the code.
                Select Case nfse.Cod_Rais_Municipio

                    Case "4318705"
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("50 - Prestação no Município")
                        cmb_Tributacao_ISSQN.Items.Add("51 - Imposto devido no Município, com obrigação de retenção na fonte")
                        cmb_Tributacao_ISSQN.Items.Add("52 - Imposto devido no Município, sem obrigação de retenção na fonte")
                        cmb_Tributacao_ISSQN.Items.Add("58 - Não tributável")
                        cmb_Tributacao_ISSQN.Items.Add("59 - Imposto recolhido pelo regime único de arrecadação Simples Nacional")
                        cmb_Tributacao_ISSQN.Items.Add("60 - Prestação outro Município")
                        cmb_Tributacao_ISSQN.Items.Add("61 - Imposto devido no Município, com obrigação de retenção na fonte")
                        cmb_Tributacao_ISSQN.Items.Add("62 - Imposto devido no Município, sem obrigação de retenção na fonte")
                        cmb_Tributacao_ISSQN.Items.Add("63 - Imposto devido fora do Município, com obrigação de retenção na fonte")
                        cmb_Tributacao_ISSQN.Items.Add("64 - Imposto devido fora do Município, sem obrigação de retenção na fonte")
                        cmb_Tributacao_ISSQN.Items.Add("68 - Não tributável")
                        cmb_Tributacao_ISSQN.Items.Add("69 - Imposto recolhido pelo regime único de arrecadação Simples Nacional")
                        cmb_Tributacao_ISSQN.Items.Add("70 - Prestação no Exterior")
                        cmb_Tributacao_ISSQN.Items.Add("78 - Não tributável")

                    Case "4208203"  'ITAJAI
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("101 - ISS devido para Itajaí")
                        cmb_Tributacao_ISSQN.Items.Add("111 - ISS devido para outro município")
                        cmb_Tributacao_ISSQN.Items.Add("121 - ISS Fixo (Soc. Profissionais)")
                        cmb_Tributacao_ISSQN.Items.Add("201 - ISS retido pelo tomador/intermediário")
                        cmb_Tributacao_ISSQN.Items.Add("301 - Operação imune, isenta ou não tributada")
                        cmb_Tributacao_ISSQN.Items.Add("501 - ISS devido para Itajaí (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("511 - ISS devido para outro município (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("541 - MEI (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("551 - Escritório Contábil (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("601 - ISS retido pelo tomador/intermediário (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("701 - Operação imune, isenta ou não tributada (Simples Nacional)")

                    Case "4115200"
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("1 - Exigível")
                        cmb_Tributacao_ISSQN.Items.Add("2 - Não incidência")
                        cmb_Tributacao_ISSQN.Items.Add("3 - Isenção")
                        cmb_Tributacao_ISSQN.Items.Add("4 - Exportação")
                        cmb_Tributacao_ISSQN.Items.Add("5 - Imunidade")
                        cmb_Tributacao_ISSQN.Items.Add("6 - Exigibilidade Suspensa por Decisão Judicial")
                        cmb_Tributacao_ISSQN.Items.Add("7 - Exigibilidade Suspensa por Processo Administrativo")

                    Case "4204202"  'CHAPECO
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("101 - ISS devido para Chapecó")
                        cmb_Tributacao_ISSQN.Items.Add("102 - ISS devido para outro Município")
                        cmb_Tributacao_ISSQN.Items.Add("103 - ISENTO")
                        cmb_Tributacao_ISSQN.Items.Add("104 - IMUNE")
                        cmb_Tributacao_ISSQN.Items.Add("105 - ISS retido pelo tomador - Devido para Chapecó")
                        cmb_Tributacao_ISSQN.Items.Add("106 - ISS FIXO")
                        cmb_Tributacao_ISSQN.Items.Add("107 - ISS devido para Chapecó (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("108 - ISS devido para outro Município (Simples Nacional - MEI)")
                        cmb_Tributacao_ISSQN.Items.Add("109 - MEI")
                        cmb_Tributacao_ISSQN.Items.Add("110 - ISS retido pelo tomador devido para outros municípios (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("111 - ISS RECOLHIDO NO PROJETO")
                        cmb_Tributacao_ISSQN.Items.Add("112 - ISS NÃO TRIBUTÁVEL")
                        cmb_Tributacao_ISSQN.Items.Add("113 - ISS - Nota Eletrônica Avulsa - Devido para Chapeco")
                        cmb_Tributacao_ISSQN.Items.Add("114 - Serviço devido para Chapecó, prestado em outro Município - Incide ISS")
                        cmb_Tributacao_ISSQN.Items.Add("115 - Serviço devido para Chapecó, prestado em outro Município - (ISS fixo, Simples Nacional, MEI)")
                        cmb_Tributacao_ISSQN.Items.Add("116 - ISS IMUNE EXPORTAÇÃO")
                        cmb_Tributacao_ISSQN.Items.Add("117 - ISS retido pelo tomador - Devido para outro Municipio")
                        cmb_Tributacao_ISSQN.Items.Add("118 - ISS retido pelo tomador - Devido para Chapecó (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("119 - ISENTO TOMADOR OUTRO MUNICÍPIO")
                        cmb_Tributacao_ISSQN.Items.Add("120 - ISS - Nota Eletrônica Avulsa - Devido para outro Municipio")

                    Case "3516408"
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("511 - Prestação de serviço no Município - ISS Mensal sem Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("512 - Prestação de serviço no Município - ISS Mensal com Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("521 - Construção Civil - No Município - ISS Mensal sem Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("522 - Construção Civil - No Município - ISS Mensal com Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("611 - Prestação de serviço em Outro Município - ISS Mensal sem Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("612 - Prestação de serviço em Outro Município - ISS Mensal com Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("621 - Construção Civil - Outro Município - ISS Mensal sem Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("622 - Construção Civil - Em Outro Município - ISS Mensal com Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("711 - Prestação de serviço para o Exterior - ISS Mensal sem Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("722 - Prestação de serviço para o Exterior - ISS Mensal com Retenção na Fonte")
                        cmb_Tributacao_ISSQN.Items.Add("911 - Prestação de serviço não Enquadrada nas Situações Anteriores - Sem Retenção")
                        cmb_Tributacao_ISSQN.Items.Add("912 - Prestação de serviço não Enquadrada nas Situações Anteriores - Com Retenção")

                    Case "3550308" 'Sao Paulo
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("1 - Tributado em São Paulo")
                        cmb_Tributacao_ISSQN.Items.Add("2 - Tributado Fora de São Paulo")
                        cmb_Tributacao_ISSQN.Items.Add("3 - Tributado em São Paulo (Isento)")
                        cmb_Tributacao_ISSQN.Items.Add("4 - Tributado Fora de São Paulo (Isento)")
                        cmb_Tributacao_ISSQN.Items.Add("5 - Tributado em São Paulo (Isenção Parcial)")
                        cmb_Tributacao_ISSQN.Items.Add("6 - Tributado em São Paulo (Imunidade Subjetiva)")
                        cmb_Tributacao_ISSQN.Items.Add("7 - Tributado Fora de São Paulo (Imunidade Subjetiva)")
                        cmb_Tributacao_ISSQN.Items.Add("8 - Tributado em São Paulo (Imunidade Objetiva)")
                        cmb_Tributacao_ISSQN.Items.Add("9 - Tributado fora de São Paulo (Imunidade Objetiva)")
                        cmb_Tributacao_ISSQN.Items.Add("10 - Tributado em São Paulo (Exigibilidade Suspensa)")
                        cmb_Tributacao_ISSQN.Items.Add("11 - Tributado Fora de São Paulo (Exigibilidade Suspensa)")
                        cmb_Tributacao_ISSQN.Items.Add("12 - Exportação de Serviços")

                    Case "4202008" 'BALNEARIO DE CAMBORIU
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("101 - ISS devido para Balneário Camboriú")
                        cmb_Tributacao_ISSQN.Items.Add("102 - ISS devido para outro Município")
                        cmb_Tributacao_ISSQN.Items.Add("103 - ISENTO")
                        cmb_Tributacao_ISSQN.Items.Add("104 - IMUNE")
                        cmb_Tributacao_ISSQN.Items.Add("105 - ISS retido pelo tomador")
                        cmb_Tributacao_ISSQN.Items.Add("106 - ISS FIXO Prestado em Balneário Camboriú")
                        cmb_Tributacao_ISSQN.Items.Add("107 - ISS devido para Balneário Camboriú (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("108 - ISS devido para outro Município (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("109 - MEI")
                        cmb_Tributacao_ISSQN.Items.Add("110 - ISS retido pelo tomador (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("111 - Exigibilidade suspensa por decisão judicial")
                        cmb_Tributacao_ISSQN.Items.Add("112 - Exigibilidade suspensa por Processo Administrativo")
                        cmb_Tributacao_ISSQN.Items.Add("113 - ISS retido pelo tomador - Devido para Outros Municípios")
                        cmb_Tributacao_ISSQN.Items.Add("114 - ISS retido pelo tomador, devido para Outros Municípios (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("115 - ISS devido em Balneário Camboriú, prestado fora")
                        cmb_Tributacao_ISSQN.Items.Add("116 - ISS devido em Balneário Camboriú, prestado fora (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("117 - ISS Fixo Devido em Balneário Camboriú Prestado Fora")
                        cmb_Tributacao_ISSQN.Items.Add("118 - ISS NÃO TRIBUTÁVEL")
                        cmb_Tributacao_ISSQN.Items.Add("150 - NOTA AVULSA")

                    Case "3304557" 'Rio de Janeiro - RJ
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("1 - Tributação no Município")
                        cmb_Tributacao_ISSQN.Items.Add("2 - Tributação Fora do Município")
                        cmb_Tributacao_ISSQN.Items.Add("3 - Operação Isenta")
                        cmb_Tributacao_ISSQN.Items.Add("4 - Operação Imune")
                        cmb_Tributacao_ISSQN.Items.Add("5 - Operação Suspensa por Decisão Judicial")
                        cmb_Tributacao_ISSQN.Items.Add("6 - Operação Suspensa por Decisão Administrativa")
                End Select

                ' Runs after the municipality switch, so the five items are appended to whatever
                ' list it built, or to the designer list when no case matched.
                If (softwareNfse = "PUBLICA") Then
                    ' The empty branch exempts this one municipality (marked CHAPECO above) from
                    ' the extra items, so its list stays as set by its own case.
                    If nfse.Cod_Rais_Municipio = "4204202" Then
                    Else
                        cmb_Tributacao_ISSQN.Items.Add("10 - ISS Fixo")
                        cmb_Tributacao_ISSQN.Items.Add("11 - ISS Devido para o Município (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("12 - ISS Devido para outro Município (Simples Nacional)")
                        cmb_Tributacao_ISSQN.Items.Add("13 - MEI")
                        cmb_Tributacao_ISSQN.Items.Add("14 - ISS Retido tomador (Simples Nacional)")
                    End If

                End If


            ' This list is not tied to a municipality: its seven numbered items replace the
            ' combo's contents for every branch using this software.
            Case "SIGISS"
                cmb_Tributacao_ISSQN.Items.Clear()
                cmb_Tributacao_ISSQN.Items.Add("1 - Tributada no prestador")
                cmb_Tributacao_ISSQN.Items.Add("2 - Tributada no tomador")
                cmb_Tributacao_ISSQN.Items.Add("3 - Tributado Fixo")
                cmb_Tributacao_ISSQN.Items.Add("4 - Isenta/Imune")
                cmb_Tributacao_ISSQN.Items.Add("5 - Outro município")
                cmb_Tributacao_ISSQN.Items.Add("6 - Exportação")
                cmb_Tributacao_ISSQN.Items.Add("7 - Cancelada")

            Case "THEMA"
                Dim contatoClsConexao As New jalneMex.Conexao With
                {
                  .CnBanco_Principal = CnBanco,
                  .Codigo_Filial_Principal = Codigo_Filial,
                  .Codigo_Empresa_Principal = Codigo_Empresa,
                  .Codigo_Usuario_Principal = Codigo_Usuario,
                  .st_Status_Principal = frm_Principal.st_Status
                }
                ' The taxation list for this software depends only on the branch's municipality
                ' root, which is passed on. The connection object built just above is not passed
                ' to this call.
                Dim raizMunicipioFilial = getRaizMunicipioFilial(Codigo_Filial)
                SetItemsTributacaoIssqnThema(raizMunicipioFilial)

            Case "SOFTPLAN"
                ' The width is set before the items are added.
                cmb_Tributacao_ISSQN.Width = 650 ' Por causa do tamanho do texto dos itens adicionados posteriormente
                SetItensTributacaoIssqnSoftplan()

            Case "SISNFE"
                SetItensTributacaoIssqnSisNfe()

            Case "E-TRANSPARENCIA"

                ' This software uses the same municipality lookup as the first branch, but only
                ' one code has its own list; for any other code the combo keeps its designer
                ' items.
                nfse = BuscarNfse()
                Select Case nfse.Cod_Rais_Municipio

                    ' Here the item position plus one equals the leading code. For example, index
                    ' 3 is "4 - Simples Nacional".
                    Case "3554102"
                        cmb_Tributacao_ISSQN.Items.Clear()
                        cmb_Tributacao_ISSQN.Items.Add("1 - Tributado no Município")
                        cmb_Tributacao_ISSQN.Items.Add("2 - Isenção / Imunidade")
                        cmb_Tributacao_ISSQN.Items.Add("3 - Exigibilidade Suspensa por Decisão Judicial")
                        cmb_Tributacao_ISSQN.Items.Add("4 - Simples Nacional")
                        cmb_Tributacao_ISSQN.Items.Add("5 - ISS Fixo")
                        cmb_Tributacao_ISSQN.Items.Add("6 - Isenção parcial")
                End Select

        End Select

        ' The comparison is exact and case-sensitive against the main form's state field. For any
        ' other value the annex controls keep their designer visibility.
        If (frm_Principal.st_UF.Text = "RS") Then
            cmb_TipoAnexo.Visible = True
            txt_Anexo.Visible = True
            btn_Anexo.Visible = True
            lbl_DescricaoAnexo.Visible = True
            Label151.Visible = True
            Label152.Visible = True
        End If

        '****************************
        'Carrega imagens nos botoes
        '***************************
        Carrega_Imagens()
        '**************************************************************************************
        '**   Carrega_Configuracoes_do_Formulario                                           
        '**************************************************************************************
        Carrega_Configuracoes_Formulario(Me)
        '-------------------------
        'Colocando as cores de foco nos objetos
        '-------------------------
        Cria_TxtFoco(Me)


        ' The recordset is tied to the shared connection with a client-side cursor before Novo(0)
        ' runs below.
        TbCME.ActiveConnection = CnBanco
        TbCME.CursorLocation = CursorLocationEnum.adUseClient

        ' This reads the API mode from the NFS-e configuration view for the same company and
        ' branch, using the same filter as the software lookup.
        st_Valor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                            Me.Name, "CD_UTILIZA_API", "SEL_NFSE_CONFIGURACOES",
                                            "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa,
                                            "", "")

        ' A missing value becomes 0. Any other text is converted implicitly on assignment, so
        ' non-numeric text raises and falls into the Catch.
        cdUtilizaAPI = If(String.IsNullOrEmpty(st_Valor), 0, st_Valor)

        ' Both panels track mode 4 exactly; in any other mode they are hidden, even if the
        ' designer showed them.
        pnlTipoRetencaoISSQN.Visible = cdUtilizaAPI = 4
        pnlDescontarDeducoes.Visible = cdUtilizaAPI = 4

        ' Mode 3 shows the prestador taxation panel and fills its combo from the enum. Nothing
        ' here hides the panel for other modes.
        If cdUtilizaAPI = 3 Then
            pnlTipoTributacaoPrestador.Visible = True
            UtilitarioComboBox.PopularComboBoxComEnum(Of TipoTributacaoPrestadorEnum)(cmbTipoTributacaoPrestador, False)
        End If

        ' This runs after every combo and panel above is configured, and before the mode-4
        ' override below.
        Call Novo(0)

        ' In mode 4 the four generic items replace whatever the software and municipality branches
        ' built, so for these branches the API mode takes priority over the software setting.
        If cdUtilizaAPI = 4 Then

            cmb_Tributacao_ISSQN.Items.Clear()
            cmb_Tributacao_ISSQN.Items.Add("1 - Operação tributável")
            cmb_Tributacao_ISSQN.Items.Add("2 - Imunidade")
            cmb_Tributacao_ISSQN.Items.Add("3 - Exportação de serviço")
            cmb_Tributacao_ISSQN.Items.Add("4 - Não Incidência")
            ' Clearing and then setting -1 here, after Novo(0), leaves the combo with only these
            ' items and nothing selected.
            cmb_Tributacao_ISSQN.SelectedIndex = -1

        End If
        Exit Sub

    Catch ex As Exception
        ' The message is tagged with this handler's name and the form's name. Any exception from a
        ' step above ends the load at that step, so the later controls stay unconfigured.
        Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
End Sub
    ''' <summary>
    ''' Each call builds a new nfse object from the shared connection, the company, branch and user
    ''' codes, and the main status bar. The two callers in the load handler therefore each get their
    ''' own instance and read Cod_Rais_Municipio from it.
    ''' </summary>
    Private Function BuscarNfse() As jalneMex.nfse
        Dim contatoClsConexao As New jalneMex.Conexao With
            {
                .CnBanco_Principal = CnBanco,
                .Codigo_Filial_Principal = Codigo_Filial,
                .Codigo_Empresa_Principal = Codigo_Empresa,
                .Codigo_Usuario_Principal = Codigo_Usuario,
                .st_Status_Principal = frm_Principal.st_Status
            }
        ' The object is returned right after it is built; callers read its municipality code
        ' straight away.
        Return New jalneMex.nfse(contatoClsConexao)

    End Function

    ''' <summary>
    ''' Picks one of two movement lists: 0 gives the entry list and any other value gives the exit
    ''' list. Both start with "0 - Nenhum", so an item's position equals its leading number. For
    ''' example, with operacao 0, index 4 is "4 - EA".
    ''' </summary>
    Private Sub SetItensMovimentacao(ByVal operacao As Integer)

        ' Only exactly 0 selects the entry list; negative and positive values both fall to the
        ' exit list.
        If operacao = 0 Then

            cmbMovimentacao.Items.Clear()
            ' A "Nenhum" entry sits at index 0 in both lists, which keeps the coded items at the
            ' position matching their number.
            cmbMovimentacao.Items.Add("0 - Nenhum")

            cmbMovimentacao.Items.Add("1 - EC: Compra")
            cmbMovimentacao.Items.Add("2 - ET: Recebimento de transferência")
            cmbMovimentacao.Items.Add("3 - ED: Recebimento de doação")
            cmbMovimentacao.Items.Add("4 - EA: Recebimento de produto armazenado")
            cmbMovimentacao.Items.Add("5 - EP: Recebimento de produto industrializado")
            cmbMovimentacao.Items.Add("6 - EI: Recebimento de produto para industrialização")
            cmbMovimentacao.Items.Add("7 - ER: Outros recebimentos")
            cmbMovimentacao.Items.Add("8 - I: Importação")
            cmbMovimentacao.Items.Add("9 - C: Conta e Ordem")

        Else

            ' The exit list has one more item than the entry list, so valid indexes here run from
            ' 0 to 10, while the entry list stops at 9.
            cmbMovimentacao.Items.Clear()
            cmbMovimentacao.Items.Add("0 - Nenhum")

            cmbMovimentacao.Items.Add("1 - SV: Venda")
            cmbMovimentacao.Items.Add("2 - ST: Transferência")
            cmbMovimentacao.Items.Add("3 - SA: Devolução/Retorno de produto armazenado")
            cmbMovimentacao.Items.Add("4 - SI: Devolução/Retorno de produto industrializado")
            cmbMovimentacao.Items.Add("5 - SD: Doação")
            cmbMovimentacao.Items.Add("6 - SR: Remessa para armazenagem")
            cmbMovimentacao.Items.Add("7 - SP: Remessa de produto para industrialização")
            cmbMovimentacao.Items.Add("8 - SO: Outras remessas")
            cmbMovimentacao.Items.Add("9 - E: Exportação")
            cmbMovimentacao.Items.Add("10 - C: Conta e Ordem")

        End If

    End Sub

    ''' <summary>
    ''' Seventeen items numbered from 0 in order, so the selected index equals the code. For
    ''' example, index 12 is "12 - Isenta ou imune".
    ''' </summary>
    Private Sub SetItensTributacaoIssqnSoftplan()
        cmb_Tributacao_ISSQN.Items.Clear()
        cmb_Tributacao_ISSQN.Items.Add("0 - Tributada integralmente")
        cmb_Tributacao_ISSQN.Items.Add("1 - Tributada integralmente e sujeita ao regime do Simples Nacional")
        cmb_Tributacao_ISSQN.Items.Add("2 - Tributada integralmente e com ISQN retido na fonte")
        cmb_Tributacao_ISSQN.Items.Add("3 - Tributada integralmente, sujeita ao regime do Simples Nacional e com o ISQN retido na fonte")
        cmb_Tributacao_ISSQN.Items.Add("4 - Tributada integralmente e sujeita ao regime de substituição tributária")
        cmb_Tributacao_ISSQN.Items.Add("5 - Tributada integralmente e sujeita ao regime da substituição tributária pelo agenciador ou intermediário da prestação do sesrviço")
        cmb_Tributacao_ISSQN.Items.Add("6 - Tributada integralmente, sujeita ao regime do Simples Nacional e da substituição tributária")
        cmb_Tributacao_ISSQN.Items.Add("7 - Tributada integralmente e com o ISQN retido anteriormente pelo substituto tributário")
        cmb_Tributacao_ISSQN.Items.Add("8 - Tributada com redução da base de cálculo ou alíquota")
        cmb_Tributacao_ISSQN.Items.Add("9 - Tributada com redução da base de cálculo ou alíquota e com ISQN retido na fonte")
        cmb_Tributacao_ISSQN.Items.Add("10 - Tributada com redução da base de cálculo ou alíquota e sujeita ao regime da substituição tributária")
        cmb_Tributacao_ISSQN.Items.Add("11 - Tributada com redução da base de cálculo ou alíquota e com o ISQN retido anteriormente pelo substituto tributário")
        cmb_Tributacao_ISSQN.Items.Add("12 - Isenta ou imune")
        cmb_Tributacao_ISSQN.Items.Add("13 - Não tributada")
        cmb_Tributacao_ISSQN.Items.Add("14 - Tributada por meio do Imposto fixo")
        cmb_Tributacao_ISSQN.Items.Add("15 - Não tributada em razão do destino dos bens ou objetos - Mercadorias para a industrialização ou comercialização")
        cmb_Tributacao_ISSQN.Items.Add("16 - Não tributada em razão do diferimento da prestação do serviço")
    End Sub

    ''' <summary>
    ''' The codes in this list are two-letter text before " - ", not numbers, so any code taken from
    ''' the item text here is a string.
    ''' </summary>
    Private Sub SetItensTributacaoIssqnSisNfe()
        cmb_Tributacao_ISSQN.Items.Clear()
        cmb_Tributacao_ISSQN.Items.Add("tp - Tributada Pelo Prestador")
        cmb_Tributacao_ISSQN.Items.Add("tt - Tributada no Tomador")
        cmb_Tributacao_ISSQN.Items.Add("is - Isenta")
        cmb_Tributacao_ISSQN.Items.Add("im - Imune")
    End Sub

    ''' <summary>
    ''' The handler is wired to txt_Natureza's focus event even though its name says CME. On focus
    ''' it passes that box, a hint text and 0 to ComFocus.
    ''' </summary>
    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_Natureza.GotFocus
        ComFocus(Me, txt_Natureza, "Nome do CME.", 0)
    End Sub
End Class
