' Builds and launches the materials report chosen on this form. Relatorio first copies the form's
' inputs into fields of frm_Principal and into shared variables: dates, model, page, inventory
' book and value filter, and print mode. It then branches on the report name and the layout to set
' frm_Chamou to an identifier and Ds_Formula_Relatorio to a row filter. Finally it calls
' Centra_Relatorio with the matching layout file and heading. Both values must be assigned before
' that call, and frm_Chamou is cleared once the branch returns without error.
Imports dalroLor.Procedures

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' filtro is used only by the "Estoque Serie Armamento" branch, which takes it verbatim as the
    ''' report formula. When the caller passes nothing, that formula is the empty string; every
    ''' other branch ignores the parameter.
    ''' </summary>
    Private Sub Relatorio(Optional filtro As String = "")

        Try
            ' Shows a waiting message in the main form's status bar, and DoEvents lets it repaint
            ' before the rest of the setup runs on the same thread.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' Trim in Visual Basic turns Nothing into an empty string, so a Nothing or blank
            ' report name takes the Else branch, and frm_Principal ends up with an empty string
            ' rather than spaces.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            ' Gives the inventory book number a default before it is copied below. This way
            ' frm_Principal.Nr_Livro_Inventario is never blank or whitespace only; for example, "
            ' " becomes "0001".
            If Trim(txt_NrLivro_Inventario.Text) = "" Then txt_NrLivro_Inventario.Text = "0001"

            ' The dates and page number are copied as raw text with no validation here.
            ' X_Sintetico_Relatorios receives the combo index, which is -1 when no model is
            ' selected.
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex
            frm_Principal.Nr_Pagina_Relatorios = txt_NrPagina.Text
            frm_Principal.Ds_Valor_Filtro_Inventario = cmb_VlInventario.Text
            frm_Principal.Nr_Livro_Inventario = txt_NrLivro_Inventario.Text
            ' nomeRelatorioEdoc and, two lines below, frm_Chamou_Relatorio both receive this
            ' form's Name, so the shared state records which form started the report.
            nomeRelatorioEdoc = Me.Name
            ' Only the exact text "Gráfico" yields style 1. Any other mode text, including an
            ' empty combo, yields style 2.
            Imp_Estilo = If(cmb_Modo_Impressao.Text = "Gráfico", 1, 2)

            frm_Chamou_Relatorio = Me.Name

            ' The outer Select picks the report family by its visible name, and the inner Selects
            ' pick the layout. If the text matches no Case, nothing is printed. If a layout
            ' matches no Case, the identifier and formula are still set, but Centra_Relatorio is
            ' not called.
            Select Case cmb_Relatorio.Text

                Case "Promoção"
                    ' Mid(Me.Name, 1, 17) takes at most the first 17 characters of the form name.
                    ' "frm_Rel_Materiais" is exactly 17 characters long, so this yields
                    ' "frm_Rel_Materiais_Promocao". The same prefix pattern builds every
                    ' identifier below.
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Promocao"
                    ' Each formula restricts the report to rows of a table whose CD_USUARIO equals
                    ' the current user's code. For example, Codigo_Usuario 15 gives
                    ' "{SRE_TMP_MATERIAIS_PROMOCAO.CD_USUARIO} = 15".
                    Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_PROMOCAO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Produto"
                            ' Centra_Relatorio is passed the layout file, the form caption
                            ' Me.Text, and the printed heading, followed by Nothing, an empty
                            ' string and 0.
                            Centra_Relatorio("rel_Promocao_Materiais.lay", Me.Text, "Relatório de Produtos em Promoção.", Nothing, "", 0)
                        Case "Sub-Grupo"
                            Centra_Relatorio("rel_Promocao_Materiais_SubGrupo.lay", Me.Text, "Relatório de Produtos em Promoção por Sub-Grupo.", Nothing, "", 0)
                        Case "Marca"
                            Centra_Relatorio("rel_Promocao_Materiais_Marca.lay", Me.Text, "Relatório de Produtos em Promoção por Marca.", Nothing, "", 0)
                    End Select


                Case "Estoque Serie Armamento"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_SerieArmamento"
                    ' Unlike the other branches, the formula comes from the caller. A call without
                    ' an argument therefore leaves the formula empty.
                    Ds_Formula_Relatorio = filtro

                    Centra_Relatorio("rel_Armamento_Serie.lay", Me.Text, "Relatório de Armamento - Serie.", Nothing, "", 0)

                Case "Transferências"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Transferencia_Almoxarifado"
                    Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Almoxarifado"
                            Centra_Relatorio("rel_Kardex_Transferencia_Almoxarifado.lay", Me.Text, "Relatório de Transferências entre Almoxarifados.", Nothing, "", 0)
                    End Select


                Case "Inventário"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Inventario"
                    ' IsNullOrWhiteSpace treats a lot field holding only spaces as empty. A filled
                    ' lot field filters on a positive lot balance, NR_SALDO_LOTE; otherwise the
                    ' filter is on a positive stock position, NR_ESTOQUE_POSICAO. Both filters
                    ' also keep the user-code condition.
                    If Not String.IsNullOrWhiteSpace(txt_Lote.Text) Then
                        Ds_Formula_Relatorio = "{TMP_INVENTARIO.CD_USUARIO} = " & Codigo_Usuario & " AND {TMP_INVENTARIO.NR_SALDO_LOTE} > 0.00"
                    Else
                        Ds_Formula_Relatorio = "{TMP_INVENTARIO.CD_USUARIO} = " & Codigo_Usuario & " AND {TMP_INVENTARIO.NR_ESTOQUE_POSICAO} > 0.00"
                    End If
                    Select Case cmb_Layout.Text
                        Case "Empresa"
                            Centra_Relatorio("rel_Inventario.lay", Me.Text, "Relatório de Inventário de Estoque.", Nothing, "", 0)
                        Case "Grupo"
                            Centra_Relatorio("rel_Inventario_Grupo.lay", Me.Text, "Relatório de Inventário de Estoque por Grupo.", Nothing, "", 0)
                        Case "SubGrupo"
                            Centra_Relatorio("rel_Inventario_SubGrupo.lay", Me.Text, "Relatório de Inventário de Estoque por SubGrupo.", Nothing, "", 0)
                        Case "Marca"
                            Centra_Relatorio("rel_Inventario_Marca.lay", Me.Text, "Relatório de Inventário de Estoque por Marca.", Nothing, "", 0)
                        Case "NCM"
                            Centra_Relatorio("rel_Inventario_NCM.lay", Me.Text, "Relatório de Inventário de Estoque por NCM.", Nothing, "", 0)
                    End Select

                Case "Tabela Preço"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Tabela_Precos"
                    Ds_Formula_Relatorio = "{SRE_TMP_TABELA_PRECOS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Forma de Pagamento"
                            Centra_Relatorio("rel_Tabela_Preco_Forma_Pagamento.lay", Me.Text, "Relatório de Tabela de Preço por Forma de Pagamento.", Nothing, "", 0)
                        Case "Sub-Grupo"
                            Centra_Relatorio("rel_Tabela_Preco_SubGrupo.lay", Me.Text, "Relatório de Tabela de Preço por SubGrupo.", Nothing, "", 0)
                        Case "Marca"
                            Centra_Relatorio("rel_Tabela_Preco_Marca.lay", Me.Text, "Relatório de Tabela de Preço por Marca.", Nothing, "", 0)
                    End Select

                Case "Estoque Sem Movimentação"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Kardex_Sem_Movimento"
                    Ds_Formula_Relatorio = "{TMP_KARDEX.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Produto"
                            Centra_Relatorio("rel_Kardex_Sem_Movimento_Produto.lay", Me.Text, "Relatório de Kardex Sem Movimento - Por Produto", Nothing, "", 0)
                    End Select

                Case "Estoque Movimentação"
                    ' The default identifier and TMP_KARDEX formula set here apply to most
                    ' layouts. The almoxarifado layouts replace the formula, and "Livro de
                    ' Movimentação" replaces the identifier.
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Kardex"
                    Ds_Formula_Relatorio = "{TMP_KARDEX.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text

                        Case "Produto"
                            Centra_Relatorio("rel_Kardex.lay", Me.Text, "Relatório de Kardex por Produto", Nothing, "", 0)

                        Case "Empresa"
                            Centra_Relatorio("rel_Kardex_Filial.lay", Me.Text, "Relatório de Kardex por Filial", Nothing, "", 0)

                        Case "Grupo"
                            Centra_Relatorio("rel_Kardex_Grupo.lay", Me.Text, "Relatório de Kardex por Grupo", Nothing, "", 0)

                        Case "SubGrupo"
                            Centra_Relatorio("rel_Kardex_SubGrupo.lay", Me.Text, "Relatório de Kardex por SubGrupo", Nothing, "", 0)

                        Case "Entidade"
                            Centra_Relatorio("rel_Kardex_Entidade.lay", Me.Text, "Relatório de Kardex por Entidade", Nothing, "", 0)

                        Case "Entidades - Layout 2"
                            ' This layout goes through VerificarChamadaRelatorioEntidadeLayout2
                            ' instead of calling Centra_Relatorio directly. The identifier and
                            ' TMP_KARDEX formula set above are already in place when it runs.
                            VerificarChamadaRelatorioEntidadeLayout2()
                        Case "Lote"
                            Centra_Relatorio("rel_Kardex_Lote.lay", Me.Text, "Relatório de Kardex por Lote", Nothing, "", 0)

                        Case "Almoxarifado"
                            ' The almoxarifado layouts read a different table, so the formula set
                            ' for the branch is overwritten before printing. "Almoxarifado - Mod2"
                            ' does the same.
                            Ds_Formula_Relatorio = "{SRE_TMP_KARDEX_ALMOXARIFADO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Kardex_Almoxarifado.lay", Me.Text, "Relatório de Kardex por Almoxarifado", Nothing, "", 0)

                        Case "Almoxarifado - Mod2"
                            Ds_Formula_Relatorio = "{SRE_TMP_KARDEX_ALMOXARIFADO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Kardex_Almoxarifado_Mod2.lay", Me.Text, "Relatório de Kardex por Almoxarifado - Modelo 2", Nothing, "", 0)

                        Case "Custo Final"
                            Centra_Relatorio("rel_Kardex_Custo_Final.lay", Me.Text, "Relatório de Kardex - Custo Final", Nothing, "", 0)

                        Case "Livro de Movimentação"
                            ' This layout uses the same identifier as the "Estoque Livro de
                            ' Movimentação" branch below and shares its layout file, but it passes
                            ' Me.Text as the caption.
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Livros_Kardex"
                            Centra_Relatorio("rel_Kardex_Movimentacao_Livros.lay", Me.Text, "Livro de Registro das Operações de Compra e Venda de Agrotóxicos Fitossanitários", Nothing, "", 0)

                        Case "Giro Estoque"
                            Centra_Relatorio("rel_Kardex_Giro_Estoque.lay", Me.Text, "Relatório de Kardex - Giro Estoque", Nothing, "", 0)


                    End Select

                Case "Estoque Livro de Movimentação"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Livros_Kardex"
                    Ds_Formula_Relatorio = "{TMP_KARDEX.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Material"
                            ' This is the only call that passes a fixed caption, "LIVRO DE
                            ' REGISTRO.", instead of the form's Me.Text.
                            Centra_Relatorio("rel_Kardex_Movimentacao_Livros.lay", "LIVRO DE REGISTRO.", "LIVRO DE REGISTRO DAS OPERAÇÕES DE COMPRA E VENDA DE AGROTÓXICOS FITOSSANITÁRIOS", Nothing, "", 0)
                    End Select

                Case "Livro de Movimentação de Produtos - LMP"
                    ' The identifier set here is the fallback. Each matched LMP layout overrides
                    ' it with its own suffix, so for example "Saídas" ends as
                    ' "frm_Rel_Materiais_LMP_Saidas"; an unmatched layout keeps "_Kardex".
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Kardex"
                    Ds_Formula_Relatorio = "{TMP_KARDEX.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Entradas"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_LMP_Entradas"
                            Centra_Relatorio("rel_Kardex_Movimentacao_Livros_Entradas.lay", Me.Text, "LIVRO DE MOVIMENTAÇÃO DE PRODUTOS (LMP)", Nothing, "", 0)


                        Case "Saídas"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_LMP_Saidas"
                            Centra_Relatorio("rel_Kardex_Movimentacao_Livros_Saidas.lay", Me.Text, "LIVRO DE MOVIMENTAÇÃO DE PRODUTOS (LMP)", Nothing, "", 0)


                        Case "Abertura"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_LMP_Abertura"
                            Centra_Relatorio("rel_Kardex_Movimentacao_Livros_Abertura.lay", Me.Text, "LIVRO DE MOVIMENTAÇÃO DE PRODUTOS (LMP)", Nothing, "", 0)


                        Case "Encerramento"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_LMP_Encerramento"
                            Centra_Relatorio("rel_Kardex_Movimentacao_Livros_Encerramento.lay", Me.Text, "LIVRO DE MOVIMENTAÇÃO DE PRODUTOS (LMP)", Nothing, "", 0)
                    End Select

                Case "Estoque Geral"

                    ' Estoque Geral runs two Selects on the same layout text. The first picks the
                    ' filter table: the almoxarifado table for "Almoxarifado" and the general
                    ' stock table for everything else. The second picks the layout file.
                    Select Case cmb_Layout.Text
                        Case "Almoxarifado"

                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Estoque_Geral"

                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_ESTOQUE_ALMOXARIFADO.CD_USUARIO} = " & Codigo_Usuario

                        Case Else

                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Estoque_Geral"

                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_ESTOQUE.CD_USUARIO} = " & Codigo_Usuario

                    End Select

                    ' Because the first Select already set the formula, layouts such as "Estoque
                    ' Mínimo" or "Lista de Preço" use the SRE_TMP_MATERIAIS_ESTOQUE filter chosen
                    ' by its Case Else.
                    Select Case cmb_Layout.Text
                        Case "Empresa"
                            Centra_Relatorio("rel_Estoque_Geral_Empresa.lay", Me.Text, "RELATÓRIO DE ESTOQUE GERAL POR EMPRESA", Nothing, "", 0)
                        Case "Grupo"
                            Centra_Relatorio("rel_Estoque_Geral_Grupo.lay", Me.Text, "RELATÓRIO DE ESTOQUE GERAL POR GRUPO", Nothing, "", 0)
                        Case "SubGrupo"
                            Centra_Relatorio("rel_Estoque_Geral_SubGrupo.lay", Me.Text, "RELATÓRIO DE ESTOQUE GERAL POR SUBGRUPO", Nothing, "", 0)
                        Case "Lista de Preço"
                            Centra_Relatorio("rel_Estoque_Geral_Lista_Preco.lay", Me.Text, "RELATÓRIO DE LISTA DE PREÇO", Nothing, "", 0)
                        Case "Almoxarifado"
                            Centra_Relatorio("rel_Estoque_Geral_Almoxarifado.lay", Me.Text, "RELATÓRIO DE ESTOQUE GERAL POR ALMOXARIFADO", Nothing, "", 0)
                        Case "Estoque Mínimo"
                            Centra_Relatorio("rel_Estoque_Geral_Minimo.lay", Me.Text, "RELATÓRIO DE ESTOQUE GERAL POR ESTOQUE MINIMO", Nothing, "", 0)
                    End Select

                Case "Estoque Geral Minimo Maximo"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Estoque_Geral"
                    ' This report reuses the "_Estoque_Geral" identifier but filters on a
                    ' different table. It has no layout choice, so cmb_Layout is not consulted.
                    Ds_Formula_Relatorio = "{SRE_REL_MATERIAIS_ESTOQUE_MINIMO_MAXIMO_FILIAL.CD_USUARIO} = " & Codigo_Usuario

                    Centra_Relatorio("rel_Estoque_Geral_Minimo_Maximo.lay", Me.Text, "RELATÓRIO DE ESTOQUE MINÍMO / MÁXIMO ", Nothing, "", 0)

                Case "Ordem de Produção"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Ordem_Producao"
                    Ds_Formula_Relatorio = "{SRE_TMP_ORDEM_PRODUCAO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Centra_Relatorio("rel_Ordem_Producao_Cliente.lay", Me.Text, "RELATÓRIO DE ORDEM DE PRODUÇÃO POR CLIENTE", Nothing, "", 0)
                        Case "Produto"
                            Centra_Relatorio("rel_Ordem_Producao_Produto.lay", Me.Text, "RELATÓRIO DE ORDEM DE PRODUÇÃO POR PRODUTO", Nothing, "", 0)
                        Case "Data de Entrada"
                            Centra_Relatorio("rel_Ordem_Producao_Data_Entrada.lay", Me.Text, "RELATÓRIO DE ORDEM DE PRODUÇÃO POR DATA DE ENTRADA", Nothing, "", 0)
                        Case "Data de Entrega"
                            Centra_Relatorio("rel_Ordem_Producao_Data_Entrega.lay", Me.Text, "RELATÓRIO DE ORDEM DE PRODUÇÃO POR DATA DE ENTREGA", Nothing, "", 0)
                    End Select


                Case "Requisições"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Requisicao"
                    Ds_Formula_Relatorio = "{SRE_TMP_REQUISICAO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Centra_Relatorio("rel_Requisicao_Cliente.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR CLIENTE", Nothing, "", 0)
                        Case "Produto"
                            Centra_Relatorio("rel_Requisicao_Produto.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR PRODUTO", Nothing, "", 0)
                        Case "Data de Emissão"
                            Centra_Relatorio("rel_Requisicao_Data_Emissao.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR DATA DE EMISSÃO", Nothing, "", 0)
                        Case "Centro de Custo"
                            Centra_Relatorio("rel_Requisicao_Centro_Custo.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR CENTRO DE CUSTO", Nothing, "", 0)
                        Case "Conta Gerencial"
                            Centra_Relatorio("rel_Requisicao_Conta_Gerencial.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR CONTA GERENCIAL", Nothing, "", 0)
                        Case "Vendedor"
                            Centra_Relatorio("rel_Requisicao_Vendedor.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR VENDEDOR", Nothing, "", 0)
                        Case "Funcionário"
                            Centra_Relatorio("rel_Requisicao_Funcionario.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR FUNCIONÁRIO", Nothing, "", 0)
                        Case "Status"
                            Centra_Relatorio("rel_Requisicao_Status.lay", Me.Text, "RELATÓRIO DE REQUISIÇÕES POR STATUS", Nothing, "", 0)
                    End Select


                Case "Fracionamento"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Fracionamento"
                    Ds_Formula_Relatorio = "{SRE_TMP_FRACIONAMENTO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Conferência"
                            Centra_Relatorio("rel_Fracionamento_Conferencia.lay", Me.Text, "RELATÓRIO DE FRACIONAMENTO - CONFERÊNCIA", Nothing, "", 0)
                    End Select

                Case "Controle de Entrega"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Controle_Entrega"
                    Ds_Formula_Relatorio = "{TMP_CONTROLE_ENTREGAS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Extrato"
                            Centra_Relatorio("rel_Controle_Entrega_Extrato.lay", Me.Text, "CONTROLE DE ENTREGAS - EXTRATO", Nothing, "", 0)

                        Case "Saldos"
                            Centra_Relatorio("rel_Controle_Entrega_Saldo.lay", Me.Text, "CONTROLE DE ENTREGAS - SALDOS", Nothing, "", 0)
                    End Select

                Case "Cadastros"

                    ' Cadastros sets no identifier or formula before the inner Select. Each layout
                    ' assigns its own, and an unmatched layout keeps whatever values those shared
                    ' variables already held.
                    Select Case cmb_Layout.Text
                        Case "Material"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Cadastro"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_CADASTRO.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Cadastro.lay", Me.Text, "Relatório de Materiais Cadastrados", Nothing, "", 0)

                        Case "Material - Fornecedor"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Cadastro_Fornecedor"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_CADASTRO.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Fornecedor.lay", Me.Text, "Relatório de Materiais Cadastrados por Fornecedor", Nothing, "", 0)

                        Case "Ficha Técnica"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Ficha_Tecnica"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_FICHA_TECNICA.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Cadastros_Ficha_Tecnica.lay", Me.Text, "FICHA TÉCNICA DE PRODUTOS", Nothing, "", 0)

                        Case "Preços de Venda"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Precos_Venda"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_CADASTRO.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Precos_Venda.lay", Me.Text, "Relatório de Preços de Venda", Nothing, "", 0)

                        Case "Agrotóxico"
                            ' The Agrotóxico layout assigns no formula, so Ds_Formula_Relatorio
                            ' keeps the value it had before this method was called.
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Agrotoxico"

                            Centra_Relatorio("rel_Materiais_Agrotoxico.lay", Me.Text, "Relatório de Agrotóxicos", Nothing, "", 0)
                        Case "Material - Fornecedor Detalhado"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Cadastro_Fornecedor_Detalhamento"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_FORNECEDOR.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Fornecedor_Detalhamento.lay", Me.Text, "Relatório de Materiais Cadastrados por Fornecedor Detalhamento", Nothing, "", 0)
                        Case "Material - Histórico Preço"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Cadastro_Historico_Preco_Markup"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_HISTORICO_MARKUP.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Historico_Precos_Markup.lay", Me.Text, "Relatório de Cadastro de Materiais Histórico Alterações de Preço", Nothing, "", 0)
                        Case "Material - Histórico Vl. Venda"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Cadastro_Historico_Preco_Venda"
                            ' Both history layouts filter on the same
                            ' SRE_TMP_MATERIAIS_HISTORICO_MARKUP table. They differ only in
                            ' identifier, layout file and heading.
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_HISTORICO_MARKUP.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Historico_Precos_Venda.lay", Me.Text, "Relatório de Cadastro de Materiais Histórico Alterações de Preço de Venda", Nothing, "", 0)
                        Case "Material Agregado"
                            frm_Chamou = Mid(Me.Name, 1, 17) & "_Cadastro_Material_Agregado"
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_AGREGADOS.CD_USUARIO} = " & Codigo_Usuario

                            Centra_Relatorio("rel_Materiais_Agregados.lay", Me.Text, "Relatório de Cadastro de Materiais Agregados", Nothing, "", 0)
                    End Select
                Case "Lotes"
                    frm_Chamou = Mid(Me.Name, 1, 17) & "_Lotes"
                    Ds_Formula_Relatorio = "{SRE_TMP_LOTES.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Data Vencimento"
                            ' The layout file name here begins with the form's own name rather
                            ' than "rel_".
                            Centra_Relatorio("frm_Rel_Materiais_Lotes_Data_Vencimento.lay", Me.Text, "RELATÓRIO DE LOTES POR VENCIMENTO", Nothing, "", 0)
                    End Select
            End Select


            ' Clears the identifier once the chosen report call has returned. This line runs only
            ' on the normal path: if an exception is caught, frm_Chamou keeps the value set in the
            ' branch.
            frm_Chamou = ""


        Catch ex As Exception
            ' The error text combines the exception message with this method's name, obtained at
            ' run time through reflection, and is passed to Trata_Erros together with the form's
            ' Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
