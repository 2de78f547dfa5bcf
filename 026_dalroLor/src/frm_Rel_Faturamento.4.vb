Imports ADODB
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Win32
Imports Funcoes = Procedures
Imports Microsoft.VisualBasic
Imports Mivorio.Framework.Configurations
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.UI
Imports Mivorio.Framework.Documentos
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' Relatorio reads the form's combos and text boxes, fills the shared fields, and then reaches
    ''' at most one Centra_Relatorio call, because each nested branch ends in a single call. A
    ''' combination of texts that matches no Case makes no call and shows no message. The fields set
    ''' before the Select, and any filter assigned by an outer branch, still stay changed in that
    ''' case.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' Application.DoEvents runs right after the status text is set, so the label can
            ' repaint before the rest of this method keeps the UI thread busy.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' Trim is used only for the test, so a non-blank name is copied with its spaces
            ' intact. A name that is blank, holds only spaces or is Nothing (Trim returns "" for
            ' Nothing) is stored as "". For example, "   " becomes "".
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If
            'Inserindo Pontos no cabeçalho do Relatório('Informar Usuário', 'Informar  Cliente', 'Informar Período', 'Informar Modelo')
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            ' Both dates are copied as raw text and are not parsed or checked here, so an empty or
            ' malformed box reaches frm_Principal unchanged.
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            ' SelectedIndex is -1 when no model is selected, and that -1 is passed on as it is.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex
            'FIM.

            If cmb_Modo_Impressao.Text = "Gráfico" Then
                ' Imp_Estilo is 1 only when the print-mode text is exactly "Gráfico". Any other
                ' text, including an empty box, falls to the Else and gives 2.
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If
            ' frm_Chamou_Relatorio and nomeRelatorioEdoc both receive the form name on every run,
            ' before the family is known. frm_Chamou is different: each branch below sets it with
            ' its own suffix.
            frm_Chamou_Relatorio = Me.Name
            nomeRelatorioEdoc = Me.Name
            ' Every Case compares the exact item text of the combo. If an item in the list is
            ' renamed and its Case string is not, that report is silently skipped.
            Select Case cmb_Relatorio.Text
                Case "Confirmação NF"
                    ' The user code is appended without quotes, so with Codigo_Usuario = 12 this
                    ' gives {SRE_TMP_FATURAMENTO.CD_USUARIO} = 12, a comparison against a bare
                    ' value.
                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                    ' Mid(Me.Name, 1, 19) keeps at most the first 19 characters of the form name.
                    ' For a form named frm_Rel_Faturamento, which is exactly 19 characters, this
                    ' yields frm_Rel_Faturamento_Confirmacao_NF.
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Confirmacao_NF"
                    ' Only "Impressão/Entrega" has a layout here. Any other layout text leaves the
                    ' filter and frm_Chamou assigned but makes no call.
                    Select Case cmb_Layout.Text

                        Case "Impressão/Entrega"
                            ' Every call in this method passes the same three trailing arguments
                            ' (Nothing, "", 0) after the .lay name, Me.Text and the title. Only
                            ' the file name and the title change from case to case.
                            Centra_Relatorio("rel_Confirmacao_Nota_Fiscal.lay", Me.Text, "Relatório de Confirmação de Nota Fiscal.", Nothing, "", 0)

                    End Select

                Case "Metas de Venda"
                    ' This is the default filter for the Metas family. The Estado, Grupo, Produto,
                    ' SubGrupo and Vendedor layouts use it unchanged.
                    Ds_Formula_Relatorio = "{SRE_TMP_METAS_EMPRESAS_FILIAIS.CD_USUARIO} = " & Codigo_Usuario
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Metas"
                    Select Case cmb_Layout.Text
                        Case "Estado"
                            Centra_Relatorio("rel_Metas_Venda_Estados.lay", Me.Text, "Relatório de Metas - Estados.", Nothing, "", 0)
                        Case "Grupo"
                            Centra_Relatorio("rel_Metas_Venda_Grupo.lay", Me.Text, "Relatório de Metas - Grupo.", Nothing, "", 0)
                        Case "Produto"
                            Centra_Relatorio("rel_Metas_Venda_Produto.lay", Me.Text, "Relatório de Metas - Produto.", Nothing, "", 0)
                        Case "SubGrupo"
                            Centra_Relatorio("rel_Metas_Venda_SubGrupo.lay", Me.Text, "Relatório de Metas - SubGrupo.", Nothing, "", 0)
                        Case "Vendedor"
                            Centra_Relatorio("rel_Metas_Venda_Vendedor.lay", Me.Text, "Relatório de Metas - Vendedor.", Nothing, "", 0)
                        Case "Análise - Estado"
                            ' The Análise layouts switch the filter to the faturamento temporary
                            ' table just before their call. Ds_Formula_Relatorio is not passed as
                            ' an argument, so this override has to stay ahead of Centra_Relatorio
                            ' to be in place when it runs.
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Metas_Analise_Venda_Estado.lay", Me.Text, "Relatório de Metas Análise - Estado.", Nothing, "", 0)

                        Case "Análise - SubG."
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Metas_Analise_Venda_SubGrupo.lay", Me.Text, "Relatório de Metas Análise - SubGrupo.", Nothing, "", 0)
                        Case "Análise - Grupo"
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Metas_Analise_Venda_Grupo.lay", Me.Text, "Relatório de Metas Análise - Grupo.", Nothing, "", 0)

                        Case "Análise - Produto"
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Metas_Analise_Venda_Produto.lay", Me.Text, "Relatório de Metas Análise - Produto.", Nothing, "", 0)

                        ' Comissão follows the Análise pattern: it replaces the metas filter with
                        ' the faturamento table before its own layout is called.
                        Case "Comissão"
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Metas_Analise_Venda_Vendedor_Comissao.lay", Me.Text, "Relatório de Metas Análise - Comissões.", Nothing, "", 0)
                    End Select

                ' Faturamento and Cupom Fiscal share all of the handling below. The family text
                ' does not change the filter, the suffix or the file, so both produce the same
                ' report for the same layout.
                Case "Faturamento", "Cupom Fiscal"
                    Select Case cmb_Layout.Text
                        ' The two grouped layouts read a separate carteira/forma de pagamento
                        ' temporary table and have their own frm_Chamou suffix. They are finished
                        ' inside this branch and never reach the generic layout list in the Case
                        ' Else.
                        Case "Carteira - Agrup.", "Forma de Pagamento - Agrup."
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_Carteira_Forma_Pagamento"
                            ' The same layout text is tested again here, this time only to choose
                            ' between the two grouped files.
                            Select Case cmb_Layout.Text
                                Case "Carteira - Agrup."
                                    Centra_Relatorio("rel_Faturamento_Carteira_Agrupado.lay", Me.Text, "Relatório de Faturamento por Carteira.", Nothing, "", 0)

                                Case "Forma de Pagamento - Agrup."
                                    Centra_Relatorio("rel_Faturamento_Forma_Pagamento_Agrupado.lay", Me.Text, "Relatório de Faturamento por Forma de Pagamento.", Nothing, "", 0)

                            End Select

                        Case Else
                            ' Every other layout goes through two passes over the same text. The
                            ' first pass fixes the filter table and the frm_Chamou suffix, and the
                            ' second picks the .lay file. Both passes must run in this order so
                            ' the filter is set before the call.
                            Select Case cmb_Layout.Text
                                ' Redução Z - Espelho filters the PDV redução Z temporary table
                                ' instead of the faturamento one. Its file is chosen in the second
                                ' pass.
                                Case "Redução Z - Espelho"
                                    Ds_Formula_Relatorio = "{SRE_TMP_PDV_REDUCAO_Z.CD_USUARIO} = " & Codigo_Usuario
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento"
                                ' All listed Curva ABC variants share one filter and the
                                ' _Faturamento_Curva_ABC suffix. This holds even for texts that
                                ' have no file entry in the second pass.
                                Case "C. ABC", "C. ABC - Valor", "C. ABC - Qtde", "C. ABC - Grupo", "C. ABC - Grupo Valor", "C. ABC - Grupo Qtde", "C. ABC - SubGrupo", "C. ABC - SubGrupo Valor", "C. ABC - SubGrupo Qtde", "C. ABC - SubG. Valor", "C. ABC - SubG. Qtde", "C. ABC - Marca Valor", "C. ABC - Marca Qtde"
                                    ' In the interpolated string, doubled braces emit literal
                                    ' braces. With Codigo_Usuario = 7 this produces
                                    ' {SRE_TMP_FATURAMENTO.CD_USUARIO} = 7, the same text the
                                    ' concatenated form gives elsewhere.
                                    Ds_Formula_Relatorio = $"{{SRE_TMP_FATURAMENTO.CD_USUARIO}} = {Codigo_Usuario}"
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_Curva_ABC"
                                Case "Filial Modelo 2"
                                    ' Filial Modelo 2 filters the table TMP_FATURAMENTO, without
                                    ' the SRE_ prefix that the other faturamento layouts use.
                                    Ds_Formula_Relatorio = "{TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento"
                                Case Else
                                    ' This default applies to every layout text not named above,
                                    ' including texts that later find no file in the second pass.
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento"
                            End Select

                            ' The second pass maps the layout text to its file. A text missing
                            ' from this list reaches End Select with the filter set but no report
                            ' call.
                            Select Case cmb_Layout.Text
                                Case "Produto"
                                    ' Produto keeps the generic faturamento filter and the
                                    ' _Faturamento suffix from the first pass.
                                    Centra_Relatorio("rel_Faturamento_Produto.lay", Me.Text, "Relatório de Faturamento por Produto.", Nothing, "", 0)

                                Case "Margem"
                                    Centra_Relatorio("rel_Faturamento_Produto_Margem.lay", Me.Text, "Relatório de Faturamento por Produto Margem.", Nothing, "", 0)

                                Case "Cliente"
                                    Centra_Relatorio("rel_Faturamento_Cliente.lay", Me.Text, "Relatório de Faturamento por Cliente.", Nothing, "", 0)

                                Case "Grupo"
                                    Centra_Relatorio("rel_Faturamento_Grupo.lay", Me.Text, "Relatório de Faturamento por Grupo.", Nothing, "", 0)

                                Case "SubGrupo"
                                    Centra_Relatorio("rel_Faturamento_SubGrupo.lay", Me.Text, "Relatório de Faturamento por SubGrupo.", Nothing, "", 0)

                                Case "Filial"
                                    Centra_Relatorio("rel_Faturamento_Filial.lay", Me.Text, "Relatório de Faturamento por Filial.", Nothing, "", 0)

                                ' Filial Modelo 2 pairs with the TMP_FATURAMENTO filter set in the
                                ' first pass. It shares its title with the plain Filial layout and
                                ' differs only in the file.
                                Case "Filial Modelo 2"
                                    Centra_Relatorio("rel_Faturamento_Filial_Mod2.lay", Me.Text, "Relatório de Faturamento por Filial.", Nothing, "", 0)

                                Case "Documento"
                                    Centra_Relatorio("rel_Faturamento_Documento.lay", Me.Text, "Relatório de Faturamento por Documento.", Nothing, "", 0)

                                ' Documento Item passes the same title as Documento. Only the .lay
                                ' file tells the two apart here.
                                Case "Documento Item"
                                    Centra_Relatorio("rel_Faturamento_Documento_Item.lay", Me.Text, "Relatório de Faturamento por Documento.", Nothing, "", 0)

                                Case "CFOP"
                                    Centra_Relatorio("rel_Faturamento_CFOP.lay", Me.Text, "Relatório de Faturamento por CFOP.", Nothing, "", 0)

                                Case "CFOP - Produto"
                                    Centra_Relatorio("rel_Faturamento_CFOP_Produto.lay", Me.Text, "Relatório de Faturamento por CFOP/Produto.", Nothing, "", 0)

                                Case "CFOP - SubGrupo"
                                    Centra_Relatorio("rel_Faturamento_CFOP_SubGrupo.lay", Me.Text, "Relatório de Faturamento por CFOP/SubGrupo.", Nothing, "", 0)

                                Case "Vendedor"
                                    Centra_Relatorio("rel_Faturamento_Vendedor.lay", Me.Text, "Relatório de Faturamento por Vendedor.", Nothing, "", 0)

                                Case "Vendedor 2"
                                    Centra_Relatorio("rel_Faturamento_Vendedor2.lay", Me.Text, "Relatório de Faturamento por Vendedor 2.", Nothing, "", 0)

                                Case "Vendedor - Comissão Descontos"
                                    Centra_Relatorio("rel_Faturamento_Vendedor_Comissao_Descontos.lay", Me.Text, "Relatório de Faturamento por Vendedor - Comissão por Desconto.", Nothing, "", 0)

                                Case "UF/Estado"
                                    Centra_Relatorio("rel_Faturamento_UF.lay", Me.Text, "Relatório de Faturamento por UF/Estado.", Nothing, "", 0)

                                Case "UF/Estado por Produto"
                                    Centra_Relatorio("rel_Faturamento_UF_Produto.lay", Me.Text, "Relatório de Faturamento por UF Produto.", Nothing, "", 0)

                                Case "Região"
                                    Centra_Relatorio("rel_Faturamento_Regiao.lay", Me.Text, "Relatório de Faturamento por Região.", Nothing, "", 0)

                                Case "Veículo"
                                    Centra_Relatorio("rel_Faturamento_Veiculo.lay", Me.Text, "Relatório de Faturamento por Veículo.", Nothing, "", 0)

                                Case "Maior Preço"
                                    Centra_Relatorio("rel_Faturamento_Produto_Maior_Valor.lay", Me.Text, "Relatório de Faturamento por Maior Valor.", Nothing, "", 0)

                                Case "Menor Preço"
                                    Centra_Relatorio("rel_Faturamento_Produto_Menor_Valor.lay", Me.Text, "Relatório de Faturamento por Menor Valor.", Nothing, "", 0)

                                Case "Cidade"
                                    Centra_Relatorio("rel_Faturamento_Cidade.lay", Me.Text, "Relatório de Faturamento por Cidade.", Nothing, "", 0)

                                Case "Forma de Pagamento"
                                    Centra_Relatorio("rel_Faturamento_Forma_Pagamento.lay", Me.Text, "Relatório de Faturamento por Forma de Pagamento.", Nothing, "", 0)

                                Case "Carteira"
                                    Centra_Relatorio("rel_Faturamento_Carteira.lay", Me.Text, "Relatório de Faturamento por Carteira.", Nothing, "", 0)

                                Case "Visitas"
                                    Centra_Relatorio("rel_Faturamento_Visitas.lay", Me.Text, "Relatório de Faturamento Visita", Nothing, "", 0)

                                Case "Peso"
                                    Centra_Relatorio("rel_Faturamento_Peso.lay", Me.Text, "Relatório de Faturamento Peso", Nothing, "", 0)

                                Case "Conferência"
                                    Centra_Relatorio("rel_Faturamento_Conferencia_Item.lay", Me.Text, "Relatório de Conferência por Item", Nothing, "", 0)

                                Case "Impressora"
                                    Centra_Relatorio("rel_Faturamento_Cupom_Fiscal_Impressora.lay", Me.Text, "Relatório de Cupom Fiscal por Impressora", Nothing, "", 0)

                                Case "Redução Z"
                                    Centra_Relatorio("rel_Faturamento_Cupom_Fiscal_ReducaoZ.lay", Me.Text, "Relatório de Cupom Fiscal por Redução Z", Nothing, "", 0)

                                ' This replaces the _Faturamento suffix from the first pass with a
                                ' Sugestão de Compra suffix. The replacement must come before the
                                ' call, or the generic suffix would still be in force when the
                                ' report is centred.
                                Case "Sugestão de Compra"
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_Sugestao_Compra"
                                    Centra_Relatorio("rel_Faturamento_Produto_Sugestao_Compra.lay", Me.Text, "Relatório de Faturamento por Sugestão de Compra", Nothing, "", 0)

                                ' Modelo 2 uses the same Sugestão de Compra suffix as the first
                                ' model and differs only in file and title.
                                Case "Sugestão de Compra Mod2"
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_Sugestao_Compra"
                                    Centra_Relatorio("rel_Faturamento_Produto_Sugestao_Compra_Mod2.lay", Me.Text, "Relatório de Faturamento por Sugestão de Compra Modelo 2", Nothing, "", 0)

                                Case "Números de Série"
                                    Centra_Relatorio("rel_Faturamento_Numero_Series.lay", Me.Text, "Relatório de Faturamento por Números de Série", Nothing, "", 0)

                                Case "Fornecedor Principal"
                                    Centra_Relatorio("rel_Faturamento_Fornecedor.lay", Me.Text, "Relatório de Faturamento por Fornecedor Principal", Nothing, "", 0)

                                Case "Tipo"
                                    Centra_Relatorio("rel_Faturamento_Tipo.lay", Me.Text, "Relatório de Faturamento por Tipo", Nothing, "", 0)

                                Case "Cargas"
                                    Centra_Relatorio("rel_Faturamento_Cargas.lay", Me.Text, "Relatório de Faturamento por Cargas.", Nothing, "", 0)

                                Case "Listagem Seguradora"
                                    Centra_Relatorio("rel_Faturamento_Listagem_Seguradora.lay", Me.Text, "Relatório de Faturamento Listagem Seguradora.", Nothing, "", 0)
                                ' Espelho relies on the PDV redução Z filter chosen in the first
                                ' pass, not the generic faturamento one.
                                Case "Redução Z - Espelho"
                                    Centra_Relatorio("rel_Faturamento_ReducaoZ_Espelho.lay", Me.Text, "Relatório de Redução Z - Espelho", Nothing, "", 0)
                                Case "ISS Por Município"
                                    Centra_Relatorio("rel_Faturamento_ISS_Municipio.lay", Me.Text, "Relatório Faturamento - ISS Por Município", Nothing, "", 0)

                                Case "ISS Por Município Mod2"
                                    Centra_Relatorio("rel_Faturamento_ISS_Municipio_Mod2.lay", Me.Text, "Relatório Faturamento - ISS Por Município Modelo 2", Nothing, "", 0)

                                ' The Curva ABC files below all use the shared ABC filter and
                                ' suffix from the first pass. Each variant only selects its own
                                ' file and title.
                                Case "C. ABC"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC.lay", Me.Text, "Relatório de Faturamento - Curva ABC.", Nothing, "", 0)

                                Case "C. ABC - Valor"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_Valor.lay", Me.Text, "Relatório de Faturamento - Curva ABC Valor.", Nothing, "", 0)

                                Case "C. ABC - Qtde"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_Quantidade.lay", Me.Text, "Relatório de Faturamento - Curva ABC Qtde.", Nothing, "", 0)

                                Case "C. ABC - Grupo Valor"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_Grupo_Valor.lay", Me.Text, "Relatório de Faturamento - Curva ABC por Grupo Valor.", Nothing, "", 0)

                                Case "C. ABC - Grupo Qtde"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_Grupo_Quantidade.lay", Me.Text, "Relatório de Faturamento - Curva ABC por Grupo Qtde.", Nothing, "", 0)

                                Case "C. ABC - SubG. Valor"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_SubGrupo_Valor.lay", Me.Text, "Relatório de Faturamento - Curva ABC por SubGrupo Valor.", Nothing, "", 0)

                                Case "C. ABC - SubG. Qtde"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_SubGrupo_Quantidade.lay", Me.Text, "Relatório de Faturamento - Curva ABC por SubGrupo Qtde.", Nothing, "", 0)

                                Case "C. ABC - Marca Valor"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_Marca_Valor.lay", Me.Text, "Relatório de Faturamento - Curva ABC por Marca Valor.", Nothing, "", 0)

                                Case "C. ABC - Marca Qtde"
                                    Centra_Relatorio("rel_Faturamento_Curva_ABC_Marca_Quantidade.lay", Me.Text, "Relatório de Faturamento - Curva ABC por Marca Qtde.", Nothing, "", 0)

                                ' Marca, and NCM below, also replace the generic suffix with their
                                ' own one right before their call.
                                Case "Marca"
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_Marca"
                                    Centra_Relatorio("rel_Faturamento_Marca.lay", Me.Text, "Relatório de Faturamento - Marca.", Nothing, "", 0)

                                ' As with Marca, the order matters: the NCM suffix must be
                                ' assigned before Centra_Relatorio runs.
                                Case "NCM"
                                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_NCM"
                                    Centra_Relatorio("rel_Faturamento_NCM.lay", Me.Text, "Relatório de Faturamento - NCM.", Nothing, "", 0)

                                ' From here on the remaining layouts keep the generic
                                ' SRE_TMP_FATURAMENTO filter and the _Faturamento suffix.
                                Case "CPF - Cliente"
                                    Centra_Relatorio("rel_Faturamento_CPF_Cliente.lay", Me.Text, "Relatório de Faturamento - CPF Cliente.", Nothing, "", 0)

                                Case "Produto - Promoção"
                                    Centra_Relatorio("rel_Faturamento_Produto_Promocao.lay", Me.Text, "Relatório de Faturamento - Produto Promoção.", Nothing, "", 0)

                                Case "Pessoas Autorizadas"
                                    Centra_Relatorio("rel_Faturamento_Pessoas_Autorizadas.lay", Me.Text, "Relatório de Faturamento - Pessoas Autorizadas.", Nothing, "", 0)
                            End Select

                    End Select

                Case "Notas Canceladas", "Cupom Cancelado"
                    ' Cancelled notes and cancelled coupons share the same handling, so either
                    ' family text gives the same filter and file for a given layout.
                    Select Case cmb_Layout.Text
                        ' The Carteira and Forma de Pagamento layouts of the cancelled families
                        ' filter the carteira/forma de pagamento temporary table and use its
                        ' suffix.
                        Case "Carteira", "Forma de Pagamento"
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento_Carteira_Forma_Pagamento"
                            Select Case cmb_Layout.Text
                                Case "Documento"
                                    Centra_Relatorio("rel_Notas_Canceladas_Carteira_Forma_Pagamento_Documento.lay", Me.Text, "Relatório de Notas Canceladas por Documento.", Nothing, "", 0)

                                Case "Motivo Cancelamento"
                                    Centra_Relatorio("rel_Notas_Canceladas_Carteira_Forma_Pagamento_Motivo_Cancelamento.lay", Me.Text, "Relatório de Notas Canceladas por Motivo Cancelamento.", Nothing, "", 0)
                            End Select

                        ' Every other layout of the cancelled families filters the faturamento
                        ' table. Only Documento and Motivo Cancelamento map to a file; any other
                        ' text makes no call.
                        Case Else
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                            frm_Chamou = Mid(Me.Name, 1, 19) & "_Faturamento"
                            Select Case cmb_Layout.Text
                                Case "Documento"
                                    Centra_Relatorio("rel_Notas_Canceladas_Documento.lay", Me.Text, "Relatório de Notas Canceladas por Documento.", Nothing, "", 0)

                                Case "Motivo Cancelamento"
                                    Centra_Relatorio("rel_Notas_Canceladas_Motivo_Cancelamento.lay", Me.Text, "Relatório de Notas Canceladas por Motivo Cancelamento.", Nothing, "", 0)
                            End Select

                    End Select

                ' All four Histórico layouts share the TMP_HISTORICO_FATURAMENTO filter (no SRE_
                ' prefix) and one suffix. Both values are set before the layout is inspected.
                Case "Histórico de Movimentação"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Historico_Movimentacao"
                    Ds_Formula_Relatorio = "{TMP_HISTORICO_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        ' The Com Movimento and Sem Movimento layouts pass the same .lay file. At
                        ' this point they differ only in the title argument.
                        Case "Entidade - Com Movimento"
                            Centra_Relatorio("rel_Faturamento_Historico_Movimentacao.lay", Me.Text, "Clientes/Entidades Com Movimento.", Nothing, "", 0)

                        Case "Entidade - Sem Movimento"
                            Centra_Relatorio("rel_Faturamento_Historico_Movimentacao.lay", Me.Text, "Clientes/Entidades Sem Movimento.", Nothing, "", 0)

                        ' The combined Com X Sem Movimento view uses its own grouped file.
                        Case "Entidade - Com Movimento X Sem Movimento"
                            Centra_Relatorio("rel_Faturamento_Historico_Movimentacao_Agrupado.lay", Me.Text, "Clientes/Entidades Com e Sem Movimento.", Nothing, "", 0)

                        Case "Entidade - Periodicidade"
                            Centra_Relatorio("rel_Faturamento_Historico_Movimentacao_Periodicidade.lay", Me.Text, "Clientes/Entidades - Periodicidade de Compras.", Nothing, "", 0)

                    End Select

                ' The Mapas family sets its suffix and the faturamento filter once for all four
                ' map layouts.
                Case "Mapas Faturamento"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Mapas_Faturamento"
                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Produto"
                            Centra_Relatorio("rel_Faturamento_Mapa_Produto.lay", Me.Text, "Relatório de Faturamento por Produto.", Nothing, "", 0)

                        Case "Conferência"
                            Centra_Relatorio("rel_Faturamento_Mapa_Conferencia.lay", Me.Text, "Relatório de Faturamento Mapa de Conferência.", Nothing, "", 0)

                        Case "Cliente"
                            Centra_Relatorio("rel_Faturamento_Mapa_Cliente.lay", Me.Text, "Relatório de Faturamento Mapa por Cliente.", Nothing, "", 0)

                        Case "Vendedor"
                            Centra_Relatorio("rel_Faturamento_Mapa_Vendedor.lay", Me.Text, "Relatório de Faturamento Mapa por Vendedor.", Nothing, "", 0)

                    End Select

                ' The Gráficos family sets its suffix and the faturamento filter once. This is
                ' separate from Imp_Estilo, which was already chosen from the print-mode combo
                ' before this Select.
                Case "Gráficos Faturamento"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Graficos"
                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Produto"
                            Centra_Relatorio("rel_Faturamento_Grafico_Produto.lay", Me.Text, "Relatório de Faturamento por Produto.", Nothing, "", 0)

                        Case "UF/Estado"
                            Centra_Relatorio("rel_Faturamento_Grafico_Estado.lay", Me.Text, "Relatório de Faturamento por Produto.", Nothing, "", 0)

                        Case "SubGrupo"
                            Centra_Relatorio("rel_Faturamento_Grafico_SubGrupo.lay", Me.Text, "Relatório de Faturamento por Produto.", Nothing, "", 0)

                        Case "Cidade"
                            Centra_Relatorio("rel_Faturamento_Grafico_Cidade.lay", Me.Text, "Relatório de Faturamento por Cidade.", Nothing, "", 0)

                        Case "Grupo"
                            Centra_Relatorio("rel_Faturamento_Grafico_Grupo.lay", Me.Text, "Relatório de Faturamento por Grupo.", Nothing, "", 0)
                        Case "Marca"
                            Centra_Relatorio("rel_Faturamento_Grafico_Marca.lay", Me.Text, "Relatório de Faturamento por Marca.", Nothing, "", 0)

                    End Select

                ' Comissões sets only the suffix up front. The filter is assigned per layout
                ' because the grouped and recebimento variants read different temporary tables. A
                ' layout text with no Case here leaves Ds_Formula_Relatorio holding whatever an
                ' earlier run assigned, and makes no call.
                Case "Comissões"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Comissoes"
                    Select Case cmb_Layout.Text
                        Case "Faturamento"
                            ' Inside Faturamento, cmb_Percentual chooses the variant. Agrupamento
                            ' reads the _AGRUPADA table. Nota Fiscal and Cadastro do Produto read
                            ' the comissões table with their own files. Any other text, empty
                            ' included, falls to rel_Comissao_Vendedor.lay.
                            Select Case cmb_Percentual.Text
                                Case "Agrupamento"
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES_AGRUPADA.CD_USUARIO} = " & Codigo_Usuario
                                    Centra_Relatorio("rel_Comissao_Vendedor_Agrupada.lay", Me.Text, "Relatório de Comissões por Faturamento Agrupada.", Nothing, "", 0)
                                Case "Nota Fiscal"
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES.CD_USUARIO} = " & Codigo_Usuario
                                    Centra_Relatorio("rel_Comissao_Nota_Fiscal.lay", Me.Text, "Relatório de Comissões por Faturamento - Nota Fiscal.", Nothing, "", 0)

                                Case "Cadastro do Produto"
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES.CD_USUARIO} = " & Codigo_Usuario
                                    Centra_Relatorio("rel_Comissao_Produto.lay", Me.Text, "Relatório de Comissões por Faturamento - Produto.", Nothing, "", 0)

                                Case Else
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES.CD_USUARIO} = " & Codigo_Usuario
                                    Centra_Relatorio("rel_Comissao_Vendedor.lay", Me.Text, "Relatório de Comissões por Faturamento.", Nothing, "", 0)
                            End Select

                        ' The vendedor indicador variant of faturamento always uses the plain
                        ' comissões table, whatever cmb_Percentual holds.
                        Case "Faturamento - Vend. Indic."
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Comissao_Vendedor_Indicador.lay", Me.Text, "Relatório de Comissões por Faturamento - Vendedor Indicador.", Nothing, "", 0)

                        Case "Recebimento"
                            ' Recebimento distinguishes only Agrupamento, which uses the grouped
                            ' recebimentos table. Every other percentual text, including empty,
                            ' uses the plain recebimentos table.
                            Select Case cmb_Percentual.Text
                                Case "Agrupamento"
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_AGRUPADA.CD_USUARIO} = " & Codigo_Usuario
                                    Centra_Relatorio("rel_Comissao_Recebimento_Agrupada.lay", Me.Text, "Relatório de Comissões por Recebimento Agrupada.", Nothing, "", 0)
                                Case Else
                                    Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS.CD_USUARIO} = " & Codigo_Usuario
                                    Centra_Relatorio("rel_Comissao_Recebimento.lay", Me.Text, "Relatório de Comissões por Recebimento.", Nothing, "", 0)
                            End Select

                        ' The vendedor indicador variant of recebimento uses the plain
                        ' recebimentos table and ignores cmb_Percentual.
                        Case "Recebimento - Vend. Indic."
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Comissao_Recebimento_Vendedor_Indicador.lay", Me.Text, "Relatório de Comissões por Recebimento - Vendedor Indicador.", Nothing, "", 0)

                        Case "Tabela Preço"
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Comissao_Tabela_Preco.lay", Me.Text, "Relatório de Comissões por Tabela de Preço.", Nothing, "", 0)

                        ' This layout replaces the _Comissoes suffix set at the top of the family
                        ' with its own one, before assigning the filter and calling.
                        Case "Faturamento X Recebimento"
                            frm_Chamou = Mid(Me.Name, 1, 19) & "_Comissoes_Faturamento_X_Recebimento"
                            Ds_Formula_Relatorio = "{SRE_TMP_FATURAMENTO_COMISSOES.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Comissao_Faturamento_X_Recebimento.lay", Me.Text, "Relatório de Comissões por Faturamento X Recebimento.", Nothing, "", 0)

                    End Select

                ' The Ordem de Serviço family sets its suffix and the SRE_TMP_ORDEM_SERVICO filter
                ' once for all eight layouts.
                Case "Ordem de Serviço"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Ordem_Servico"
                    Ds_Formula_Relatorio = "{SRE_TMP_ORDEM_SERVICO.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Centra_Relatorio("rel_Ordem_Servico_Cliente.lay", Me.Text, "Relatório de Ordem de Serviço por Cliente.", Nothing, "", 0)

                        Case "Carteira"
                            Centra_Relatorio("rel_Ordem_Servico_Carteira.lay", Me.Text, "Relatório de Ordem de Serviço por Carteira.", Nothing, "", 0)

                        Case "Produto"
                            Centra_Relatorio("rel_Ordem_Servico_Produto.lay", Me.Text, "Relatório de Ordem de Serviço por Produto.", Nothing, "", 0)

                        Case "Data de Emissão"
                            Centra_Relatorio("rel_Ordem_Servico_Data_Emissao.lay", Me.Text, "Relatório de Ordem de Serviço por Data de Emissão.", Nothing, "", 0)

                        Case "Data de Entrega"
                            Centra_Relatorio("rel_Ordem_Servico_Data_Entrega.lay", Me.Text, "Relatório de Ordem de Serviço por Data Entrega.", Nothing, "", 0)

                        Case "Status"
                            Centra_Relatorio("rel_Ordem_Servico_Status.lay", Me.Text, "Relatório de Ordem de Serviço por Status.", Nothing, "", 0)

                        Case "Técnico X Hora"
                            Centra_Relatorio("rel_Ordem_Servico_Tecnico_Hora.lay", Me.Text, "Relatório de Ordem de Serviço por Técnico X Hora.", Nothing, "", 0)

                        Case "Tipo Atend."
                            Centra_Relatorio("rel_Ordem_Servico_Tipo_Atendimento.lay", Me.Text, "Relatório de Ordem de Serviço por Tipo de Atendimento.", Nothing, "", 0)

                    End Select

                ' The Pré-Vendas family filters the PDV pré-venda temporary table, shared by its
                ' six layouts.
                Case "Pré-Vendas"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Pre_Vendas"
                    Ds_Formula_Relatorio = "{SRE_TMP_PDV_PRE_VENDA.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Centra_Relatorio("rel_Pre_Venda_Cliente.lay", Me.Text, "Relatório de Pré-Venda por Cliente.", Nothing, "", 0)

                        Case "Produto"
                            Centra_Relatorio("rel_Pre_Venda_Produto.lay", Me.Text, "Relatório de Pré-Venda por Produto.", Nothing, "", 0)

                        Case "Vendedor"
                            Centra_Relatorio("rel_Pre_Venda_Vendedor.lay", Me.Text, "Relatório de Pré-Venda por Vendedor.", Nothing, "", 0)

                        Case "Status"
                            Centra_Relatorio("rel_Pre_Venda_Status.lay", Me.Text, "Relatório de Pré-Venda por Status.", Nothing, "", 0)

                        Case "Carteira"
                            Centra_Relatorio("rel_Pre_Venda_Carteira.lay", Me.Text, "Relatório de Pré-Venda por Carteira.", Nothing, "", 0)

                        Case "Fr. Pagto."
                            Centra_Relatorio("rel_Pre_Venda_FrPagto.lay", Me.Text, "Relatório de Pré-Venda por Fr. Pagto.", Nothing, "", 0)

                    End Select

                ' The Orçamentos family uses one filter and one suffix for all seven of its
                ' layouts.
                Case "Orçamentos"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Orcamentos"
                    Ds_Formula_Relatorio = "{SRE_TMP_ORCAMENTOS.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Centra_Relatorio("rel_Orcamentos_Cliente.lay", Me.Text, "Relatório de Orçamentos por Cliente.", Nothing, "", 0)

                        Case "Produto"
                            Centra_Relatorio("rel_Orcamentos_Produto.lay", Me.Text, "Relatório de Orçamentos por Produto.", Nothing, "", 0)

                        Case "Vendedor"
                            Centra_Relatorio("rel_Orcamentos_Vendedor.lay", Me.Text, "Relatório de Orçamentos por Vendedor.", Nothing, "", 0)

                        Case "Status"
                            Centra_Relatorio("rel_Orcamentos_Status.lay", Me.Text, "Relatório de Orçamentos por Status.", Nothing, "", 0)

                        Case "Situação"
                            Centra_Relatorio("rel_Orcamentos_Situacao.lay", Me.Text, "Relatório de Orçamentos por Situação.", Nothing, "", 0)

                        Case "Obra"
                            Centra_Relatorio("rel_Orcamentos_Obra.lay", Me.Text, "Relatório de Orçamentos por Obra.", Nothing, "", 0)

                        Case "Descontos Autorizados"
                            Centra_Relatorio("rel_Orcamentos_Desconto_Autorizado.lay", Me.Text, "Relatório de Orçamentos - Descontos Autorizados.", Nothing, "", 0)

                    End Select

                ' The Pedidos family uses one filter and one suffix for every layout below.
                Case "Pedidos"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Pedidos"
                    Ds_Formula_Relatorio = "{SRE_TMP_PEDIDOS.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Centra_Relatorio("rel_Pedidos_Cliente.lay", Me.Text, "Relatório de Pedidos por Cliente.", Nothing, "", 0)

                        Case "Produto"
                            Centra_Relatorio("rel_Pedidos_Produto.lay", Me.Text, "Relatório de Pedidos por Produto.", Nothing, "", 0)

                        Case "Data de Emissão"
                            Centra_Relatorio("rel_Pedidos_Data_Emissao.lay", Me.Text, "Relatório de Pedidos por Data de Emissão.", Nothing, "", 0)

                        Case "Data de Entrega"
                            Centra_Relatorio("rel_Pedidos_Data_Entrega.lay", Me.Text, "Relatório de Pedidos por Data de Entrega.", Nothing, "", 0)

                        Case "Vendedor"
                            Centra_Relatorio("rel_Pedidos_Vendedor.lay", Me.Text, "Relatório de Pedidos por Vendedor.", Nothing, "", 0)

                        ' Vendedor - Cabeçalho reuses rel_Pedidos_Vendedor.lay and differs from
                        ' Vendedor only in the title it passes.
                        Case "Vendedor - Cabeçalho"
                            Centra_Relatorio("rel_Pedidos_Vendedor.lay", Me.Text, "Relatório de Pedidos por Vendedor - Cabeçalho Pedido.", Nothing, "", 0)

                        Case "Status"
                            Centra_Relatorio("rel_Pedidos_Status.lay", Me.Text, "Relatório de Pedidos por Status.", Nothing, "", 0)

                        Case "Cargas"
                            Centra_Relatorio("rel_Pedidos_Cargas.lay", Me.Text, "Relatório de Cargas dos Pedidos.", Nothing, "", 0)

                        Case "Forma de Pagamento"
                            Centra_Relatorio("rel_Pedidos_Forma_Pagamento.lay", Me.Text, "Relatório de Pedidos por Forma de Pagamento.", Nothing, "", 0)

                        Case "Carteira"
                            Centra_Relatorio("rel_Pedidos_Carteira.lay", Me.Text, "Relatório de Pedidos por Carteira.", Nothing, "", 0)

                        Case "Cidades"
                            Centra_Relatorio("rel_Pedidos_Cidade.lay", Me.Text, "Relatório de Pedidos por Cidade.", Nothing, "", 0)

                        Case "Região"
                            Centra_Relatorio("rel_Pedidos_Regiao.lay", Me.Text, "Relatório de Pedidos por Região.", Nothing, "", 0)

                        Case "Controle Parcial Faturamento"
                            Centra_Relatorio("rel_Pedidos_Controle_Entrega.lay", Me.Text, "Relatório de Pedidos - Controle Parcial Faturamento.", Nothing, "", 0)

                        Case "Tipo de Embalagem"
                            Centra_Relatorio("rel_Pedidos_Tipo_Embalagem.lay", Me.Text, "Relatório de Pedidos por Tipo de Embalagem.", Nothing, "", 0)

                        Case "Mapa por Cliente"
                            Centra_Relatorio("rel_Pedidos_Mapa_Cliente.lay", Me.Text, "Relatório de Pedidos - Mapa por Cliente.", Nothing, "", 0)

                        Case "Mapa por Produto"
                            Centra_Relatorio("rel_Pedidos_Mapa_Produto.lay", Me.Text, "Relatório de Pedidos - Mapa por Produto.", Nothing, "", 0)

                        Case "Mapa por Vendedor"
                            Centra_Relatorio("rel_Pedidos_Mapa_Vendedor.lay", Me.Text, "Relatório de Pedidos - Mapa por Vendedor.", Nothing, "", 0)

                        Case "Tipo de Pedido"
                            Centra_Relatorio("rel_Pedidos_Tipo_Pedido.lay", Me.Text, "Relatório de Pedidos - Tipo Pedido.", Nothing, "", 0)

                        Case "Natureza de Estoque"
                            Centra_Relatorio("rel_Pedidos_Natureza_Estoque.lay", Me.Text, "Relatório de Pedidos - Natureza de Estoque.", Nothing, "", 0)

                    End Select

                ' Contratos runs two passes over the layout text. The first chooses the filter,
                ' and the second chooses the file, so each layout's filter and file must stay
                ' paired across both selects.
                Case "Contratos"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Contratos"
                    Select Case cmb_Layout.Text
                        Case "Entidade", "Valores"
                            Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_GESTAO.CD_USUARIO} = " & Codigo_Usuario
                        Case "Cabeçalho"
                            Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_GESTAO_CABECALHO.CD_USUARIO} = " & Codigo_Usuario
                        Case "Detalhamento"
                            ' SelectedIndex picks the column of the detalhamento table: 0 gives
                            ' CD_USUARIO_FIXO, 1 gives CD_USUARIO_VARIAVEL and 2 gives
                            ' CD_USUARIO_TODOS. An index of -1, when nothing is selected, matches
                            ' none of them, so the formula from an earlier run stays in place.
                            Select Case cmb_Exibir_Detalhamento_Contratos.SelectedIndex
                                Case 0 '"Itens Fixos"
                                    Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_GESTAO_DETALHAMENTO.CD_USUARIO_FIXO} = " & Codigo_Usuario
                                Case 1 '"Itens Variáveis"
                                    Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_GESTAO_DETALHAMENTO.CD_USUARIO_VARIAVEL} = " & Codigo_Usuario
                                Case 2 '"Itens Fixos + Variáveis"
                                    Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_GESTAO_DETALHAMENTO.CD_USUARIO_TODOS} = " & Codigo_Usuario
                            End Select
                        Case "Histórico"
                            Ds_Formula_Relatorio = "{SRE_TMP_CONTRATOS_GESTAO_HISTORICO.CD_USUARIO } = " & Codigo_Usuario
                    End Select
                    ' The second pass must stay after the first, so that the filter for the chosen
                    ' layout is already assigned when the file is picked.
                    Select Case cmb_Layout.Text
                        Case "Entidade"
                            Centra_Relatorio("rel_Contratos_Gestao_Entidade.lay", Me.Text, "Relatório de Contratos por Entidade.", Nothing, "", 0)

                        Case "Valores"
                            Centra_Relatorio("rel_Contratos_Gestao_Valores.lay", Me.Text, "Relatório de Contratos por Entidade/Valores.", Nothing, "", 0)

                        Case "Cabeçalho"
                            Centra_Relatorio("rel_Contratos_Gestao_Cabecalho.lay", Me.Text, "Relatório de Contratos - Cabeçalho.", Nothing, "", 0)

                        Case "Detalhamento"
                            ' This uses the same index mapping as the first pass. For example,
                            ' index 1 pairs the CD_USUARIO_VARIAVEL filter with the _Variavel
                            ' file, and -1 makes no call.
                            Select Case cmb_Exibir_Detalhamento_Contratos.SelectedIndex
                                Case 0 '"Itens Fixos"
                                    Centra_Relatorio("rel_Contratos_Gestao_Detalhamento_Fixo.lay", Me.Text, "Relatório de Contratos - Detalhamento Fixo.", Nothing, "", 0)
                                Case 1 '"Itens Variáveis"
                                    Centra_Relatorio("rel_Contratos_Gestao_Detalhamento_Variavel.lay", Me.Text, "Relatório de Contratos - Detalhamento Variável.", Nothing, "", 0)
                                Case 2 '"Itens Fixos + Variáveis"
                                    Centra_Relatorio("rel_Contratos_Gestao_Detalhamento_Todos.lay", Me.Text, "Relatório de Contratos - Detalhamento Todos.", Nothing, "", 0)
                            End Select
                        Case "Histórico"
                            Centra_Relatorio("rel_Contratos_Gestao_Historico.lay", Me.Text, "Relatório de Contratos - Detalhamento Histórico Reajuste.", Nothing, "", 0)
                    End Select

                ' The Montagem de Carga family filters the montagem cargas table. Both commission
                ' models share the same title and differ only in file.
                Case "Mont. Carga"
                    frm_Chamou = Mid(Me.Name, 1, 19) & "_Montagem_Carga"
                    Ds_Formula_Relatorio = "{SRE_TMP_MONTAGEM_CARGAS.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Comissões"
                            Centra_Relatorio("rel_Montagem_Carga_Comissoes.lay", Me.Text, "Relatório de Comissões - Montagem Cargas.", Nothing, "", 0)
                        Case "Comissões Modelo 2"
                            Centra_Relatorio("rel_Montagem_Carga_Comissoes_Modelo_2.lay", Me.Text, "Relatório de Comissões - Montagem Cargas.", Nothing, "", 0)
                    End Select
            End Select
            ' This line is reached after any branch, including a family that matched nothing, so
            ' the suffix does not carry into later runs. It runs only on normal completion: the
            ' Catch path skips it. Ds_Formula_Relatorio and the other shared fields are not reset.
            frm_Chamou = ""
        Catch ex As Exception
            ' Any exception in the dispatch is handed to Trata_Erros with its message, a "Natureza
            ' do Evento" line naming this method through reflection (Relatorio), and the form
            ' name. Nothing is rethrown.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
