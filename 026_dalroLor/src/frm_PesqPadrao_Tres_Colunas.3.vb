' Copies the row picked in a three-column lookup grid back to whichever screen opened the lookup,
' choosing the target by the caller name held in Variaveis.frm_Chamou. Selecionar first refuses an
' empty grid. For a fixed group of warehouse callers, it then refuses a row whose X_PERMITE_VENDER
' cell is False. After that it raises Variaveis.SelecionouRegistroPesquisa and runs one Case per
' caller. Each Case either writes the grid cells DS_CAMPO_HUM, DS_CAMPO_DOIS and DS_CAMPO_TRES
' into the caller's text box and label, or leaves a code in a shared Variaveis field. The form
' then closes, and any exception goes to Procedures.Trata_Erros with the form left open.
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Repositorio
Imports Mivorio.Empresarial.UI

Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on a confirmed pick and reads only dgv_Pesquisa.CurrentRow, except in the report cases,
    ''' which look at SelectedRows when more than one row is highlighted. Callers that need a new
    ''' destination get a new Case string in the second Select, and that string must equal the value
    ''' the calling screen put in Variaveis.frm_Chamou.
    ''' </summary>
    Private Sub Selecionar()

        ' Every step, including the early exits, sits inside this Try, so a failing cell read or a
        ' missing column name ends in the Catch below instead of reaching the caller.
        Try
            ' With no rows there is no CurrentRow to read. The method returns before changing the
            ' status text or the shared flag, so the lookup stays open exactly as it was.
            If dgv_Pesquisa.RowCount <= 0 Then Return

            ' The status strip tells the user the selection is in progress. It is never reset
            ' here, because the form closes on success.
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            ' DoEvents lets the new status text paint before the Case work runs. It also processes
            ' other pending messages at this point.
            Application.DoEvents()

            ' Dependendo da tela que chamou a pesquisa disparo o código apropriado para cada processo, conforme abaixo.
            ' Para esta primeira parte, referente a situações como tratar a retirada de dados de tela ou combos, etc. 
            ' todos os procedimentos devem ser feitos dentro de cada bloco Case. Por exemplo: ao escolher o item de um 
            ' combo retirando de uma pesquisa, testar aqui qual permissões o usuário
            ' terá disponível  antes de fechar o quadro de pesquisa.

            Select Case Variaveis.frm_Chamou

                ' These nine caller names, and only these, have the warehouse checked for sales
                ' permission before anything is copied. A new warehouse caller that must respect
                ' the rule needs its name added to this list as well as its own Case below.
                Case "frm_Pedidos_Configuracoes_Almoxarifado",
                    "frm_Pedidos_Rapido_Almoxarifado",
                    "frm_Pedidos_Itens_Almoxarifado",
                    "frm_Orcamentos_Itens_Almoxarifado",
                    "frm_Notas_Faturamento_Itens_Almoxarifado",
                    "frm_Outras_Notas_Itens_Almoxarifado",
                    "frm_Outras_Notas_Itens_Almoxarifado_Destino",
                    "frm_Pedidos_Balcao_Almoxarifado",
                    "frm_Vendedor_Almoxarifado"

                    ' The grid must carry an X_PERMITE_VENDER column for these callers. A row
                    ' whose value compares equal to False blocks the selection.
                    If dgv_Pesquisa.CurrentRow.Cells("X_PERMITE_VENDER").Value = False Then

                        ' The warning uses the application title from My.Application.Info as the
                        ' caption and offers only an OK button.
                        MsgBox("VENDA NÃO PERMITIDA PARA O ALMOXARIFADO SELECIONADO!",
                               vbExclamation + vbOKOnly,
                               My.Application.Info.Title)

                        ' Leaving here skips both the flag below and Me.Close. The lookup stays
                        ' open so the user can pick another warehouse, and the caller's fields are
                        ' left untouched.
                        Exit Sub

                    End If

            End Select

            ' Neste comando a variável informando que a pesquisa foi feita, deve ou não ser usada como 
            ' forma de carregar todos os dados para transferência de dados para qualquer outra tela. No caso, 
            ' outros processos que não sejam a seleção de dados dentro da tela. 
            Variaveis.SelecionouRegistroPesquisa = True

            ' Second dispatch on the same caller name, with at most one Case run per pick because
            ' VB takes the first match. A caller name with no Case still closes the form with the
            ' flag raised, but writes nothing. Because the flag is raised before this Select, an
            ' exception inside a Case leaves it True while the form stays open.
            Select Case Variaveis.frm_Chamou

                ' For this caller the pick is handed back only through
                ' Variaveis.Codigo_Pesquisado, taken from the first column. No control on another
                ' form is touched, and no Tab is sent.
                Case "frmCadastroPOS"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' Unlike most two-field cases, the label here is filled from the third column
                ' (DS_CAMPO_TRES), not the second.
                Case "frm_Outras_Notas_Copia_Declaracao_Adicao"

                    ' Writes straight into the default instance of the calling form. The form
                    ' referenced must be the instance the user is looking at for the value to
                    ' appear.
                    frm_Outras_Notas_Copia_Declaracao_Adicao.txt_Adicao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Outras_Notas_Copia_Declaracao_Adicao.lbl_Adicao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    ' Procedures.Provider_Erro is called with an empty message for the box just
                    ' filled, using the ErrorProvider owned by frm_Principal. This same pairing
                    ' follows almost every box-and-label case below.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Copia_Declaracao_Adicao.txt_Adicao, "", ErrorIconAlignment.MiddleLeft)

                    ' SendKeys.Send queues a Tab keystroke without waiting. It is delivered once
                    ' control returns to the message loop, after Me.Close has run, so focus moves
                    ' on from the filled box in the screen that becomes active.
                    SendKeys.Send("{TAB}")

                ' Same pattern as the code-only cases above. The first column goes to
                ' Variaveis.Codigo_Pesquisado and nothing else is written.
                Case "frm_Receita_Realizar"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Custos_Orcados"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Configuracoes_Periodo_Contabil"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Tabela_Frete_PedidoWeb"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' Code from the first column into the text box, description from the second into
                ' the label, then the empty error message and the Tab. Most Cases below repeat
                ' this shape with other target forms.
                Case "frm_Entidades_Tabela_Frete_Vinculadas"

                    frm_Entidades_Tabela_Frete_Vinculadas.txt_Tabela_Frete.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Entidades_Tabela_Frete_Vinculadas.lbl_Tabela_Frete.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Tabela_Frete_Vinculadas.txt_Tabela_Frete, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Shares Codigo_Pesquisado like the other code-only cases. A caller that needs to
                ' tell two picks apart cannot rely on this value alone.
                Case "frm_Contratos_Gestao_Indices_Indices"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' The caller name and the form written to differ: this name fills
                ' frm_Contratos_Gestao. No Provider_Erro call and no Tab follow, so focus is not
                ' moved for the user.
                Case "frm_Contratos_Gestao_Indices"

                    ' The text box and label names differ in style from other cases (txt_Indice
                    ' versus txtIndice). Each Case must use the exact control names of its own
                    ' target form.
                    frm_Contratos_Gestao.txt_Indice.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Contratos_Gestao.lbl_Indice.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                ' Fills frmOrcamentosGerarContratos, whose controls carry no underscore in their
                ' names, and then follows the usual clear-and-Tab steps.
                Case "frmOrcamentosGerarContratos_Indices"

                    frmOrcamentosGerarContratos.txtIndice.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frmOrcamentosGerarContratos.lblIndice.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmOrcamentosGerarContratos.txtIndice, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Contratos_Manutencao_Indices"

                    frm_Contratos_Manutencao.txtIndices.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Contratos_Manutencao.lbl_Indices.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Contratos_Manutencao.txtIndices, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Compras_Configuracoes"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_NFSe_Configuracoes"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_NFe_Configuracoes"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_DCe_Configuracoes"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_CTe_Configuracoes"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Materiais_Almoxarifado"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Notas_Faturamento_Simplificado_Almoxarifado"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' This caller was also in the permission list above, so reaching this Case means
                ' the selected warehouse passed the X_PERMITE_VENDER check.
                Case "frm_Vendedor_Almoxarifado"

                    frm_Vendedor.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Vendedor.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Vendedor.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Also one of the nine permission-checked callers. Code and name of the warehouse
                ' go into the order settings form.
                Case "frm_Pedidos_Configuracoes_Almoxarifado"

                    frm_Pedidos_Configuracoes.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Pedidos_Configuracoes.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Configuracoes.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Pedidos_Rapido_Almoxarifado"

                    frm_Pedidos_Rapido.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Pedidos_Rapido.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Rapido.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Pedidos_Balcao_Almoxarifado"

                    frm_Pedidos_Balcao.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Pedidos_Balcao.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Balcao.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Pedidos_Itens_Almoxarifado"

                    frm_Pedidos_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Pedidos_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Orcamentos_Itens_Almoxarifado"

                    frm_Orcamentos_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Orcamentos_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Orcamentos_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Notas_Faturamento_Itens_Almoxarifado"

                    frm_Notas_Faturamento_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Notas_Faturamento_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Outras_Notas_Itens_Almoxarifado"

                    frm_Outras_Notas_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Outras_Notas_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Outras_Notas_Itens_Almoxarifado_Destino"

                    frm_Outras_Notas_Itens.txt_Almoxarifado_Destino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Outras_Notas_Itens.lbl_Almoxarifado_Destino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Itens.txt_Almoxarifado_Destino, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Not among the permission-checked names, so any warehouse row is accepted here
                ' whatever its X_PERMITE_VENDER value.
                Case "frm_Importar_NFe_Almoxarifado"

                    frm_Importar_NFe.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Importar_NFe.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Importar_CTe_Almoxarifado"

                    frm_Importar_CTe.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Importar_CTe.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_CTe.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Ficha_Tecnica_Almoxarifado"

                    frm_Materiais_Ficha_Tecnica.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Ficha_Tecnica.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Ficha_Tecnica.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe_NotaFiscal_Entrada_Almoxarifado"

                    frm_Importar_NFe_NotaFiscal_Entrada.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Importar_NFe_NotaFiscal_Entrada.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe_Outras_Notas_Almoxarifado"

                    frm_Importar_NFe_Outras_Notas.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Importar_NFe_Outras_Notas.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_Outras_Notas.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The transfer form has separate exit and entry warehouse boxes. The caller name
                ' picks which pair is written, so the same grid serves both ends of a transfer.
                Case "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Saida"

                    frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Almoxarifado_Transferencias.lbl_Almoxarifado_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Saida, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Entry side of the same transfer form. The frmTransferenciaAlmoxarifado_Entrada
                ' Case further down writes these same two controls under another caller name.
                Case "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Entrada"

                    frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Almoxarifado_Transferencias.lbl_Almoxarifado_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Entrada, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Consulta_Estoque_Almoxarifado"

                    frm_Consulta_Estoque_Almoxarifado.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Consulta_Estoque_Almoxarifado.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Estoque_Almoxarifado.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Contagem_Estoque_Itens_Almoxarifado"

                    frm_Materiais_Contagem_Estoque_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Contagem_Estoque_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Contagem_Estoque_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Filial_Almoxarifado"

                    frm_Filial.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Filial.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Fracionamento_Saida_Almoxarifado"

                    frm_Fracionamento_Saida.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Fracionamento_Saida.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Fracionamento_Saida.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Fracionamento_Entrada_Almoxarifado"

                    frm_Fracionamento_Entrada.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Fracionamento_Entrada.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Fracionamento_Entrada.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Writes a product rather than a warehouse into the entry form, and the label
                ' joins two grid columns.
                Case "frm_Fracionamento_Entrada_Produto_Saida"

                    frm_Fracionamento_Entrada.txt_Produto_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    ' The label is the second column, a hyphen, then the third column. With "A"
                    ' and "B" in those cells it reads "A-B". The trailing empty-string
                    ' concatenation leaves a string value unchanged.
                    frm_Fracionamento_Entrada.lbl_Produto_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "-" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value & ""

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Fracionamento_Entrada.txt_Produto_Saida, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Producao_Produto_Produzido_Almoxarifado"

                    frm_Ordem_Producao_Produto_Produzido.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Producao_Produto_Produzido.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Produto_Produzido.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Almoxarifado"

                    frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Producao_Consumo_Almoxarifado"

                    frm_Ordem_Producao_Consumo.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Producao_Consumo.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Consumo.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Requisicao_Itens_Almoxarifado"

                    frm_Requisicao_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Requisicao_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_NotaFiscal_Entrada_Itens_Almoxarifado"

                    frm_NotaFiscal_Entrada_Itens.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_NotaFiscal_Entrada_Itens.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Materia_Prima_Almoxarifado"

                    frm_Ordem_Servico_Materia_Prima.txtAlmoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico_Materia_Prima.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico_Materia_Prima.txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Produtos_Almoxarifado"

                    frm_Ordem_Servico_Produtos.txtAlmoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico_Produtos.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico_Produtos.txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' frm_CME has several lookup boxes, each reached through its own caller name. This
                ' one targets the operation box used for ST.
                Case "frm_CME_Operacao_ST"

                    frm_CME.txt_Operacao_ST.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_CME.lbl_Operacao_ST.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_CME.txt_Operacao_ST, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_CME_Operacao_Integracao"

                    frm_CME.txt_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_CME.lbl_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_CME.txt_Operacao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The anexo lookup writes a composed label rather than a single description.
                Case "frm_CME_Anexo"

                    frm_CME.txt_Anexo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    ' The label is the fixed prefix "Código Anexo: ", then the second column, a
                    ' hyphen, and the third column. With "12" and "X" it shows "Código Anexo:
                    ' 12-X".
                    frm_CME.lbl_DescricaoAnexo.Text = "Código Anexo: " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "-" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_CME.txt_Anexo, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Notas_Faturamento_Complementar_Operacao"

                    frm_Notas_Faturamento_Complementar.txt_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Notas_Faturamento_Complementar.lbl_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Complementar.txt_Operacao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Outras_Notas_Complementar_Operacao"

                    frm_Outras_Notas_Complementar.txt_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Outras_Notas_Complementar.lbl_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Complementar.txt_Operacao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_NotaFiscal_Entrada_Complementar_Operacao"

                    frm_NotaFiscal_Entrada_Complementar.txt_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_NotaFiscal_Entrada_Complementar.lbl_Operacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Complementar.txt_Operacao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Code-only return through Variaveis.Codigo_Pesquisado. This case writes no
                ' control on frm_Materiais_Promocao.
                Case "frm_Materiais_Promocao_Nome"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Materiais_Etiquetas"

                    frm_Materiais_Etiquetas.txt_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Etiquetas.lbl_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Usuario_Email"

                    frm_Usuario_Email.txtConfiguracao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Usuario_Email.lbl_Configuracao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuario_Email.txtConfiguracao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' One caller name serves two different boxes on the grouping form. The choice
                ' between them comes from the form's own Campo_Destino field, not from the caller
                ' string.
                Case "frm_Materiais_Promocao_Agrupamento"

                    ' Any Campo_Destino other than "txtCampanhaPromocional", including an empty
                    ' one, takes the promotion branch. Only that exact text reaches the campaign
                    ' code after End If.
                    If frm_Materiais_Promocao_Agrupamento.Campo_Destino <> "txtCampanhaPromocional" Then

                        frm_Materiais_Promocao_Agrupamento.txt_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                        frm_Materiais_Promocao_Agrupamento.lbl_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                        ' The start date box is filled only when the third column holds something
                        ' IsDate accepts. Otherwise the box keeps whatever it showed before.
                        If IsDate(dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value) = True Then
                            frm_Materiais_Promocao_Agrupamento.txt_DtInicio.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value
                        End If

                        ' The end date box is tested and filled from the same third column as the
                        ' start date, so when that cell is a date both boxes receive the same
                        ' text.
                        If IsDate(dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value) = True Then
                            frm_Materiais_Promocao_Agrupamento.txt_DtFim.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value
                        End If

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Promocao_Agrupamento.txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                        ' Exit Select ends this Case after the promotion fields are filled, so the
                        ' campaign assignments below never run for this path.
                        Exit Select

                    End If

                    ' Reached only when Campo_Destino equals "txtCampanhaPromocional". The code
                    ' goes to the campaign box instead of the promotion box.
                    frm_Materiais_Promocao_Agrupamento.txtCampanhaPromocional.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                    ' The campaign label is made visible before it gets its text.
                    frm_Materiais_Promocao_Agrupamento.lblCampanhaPromocional.Visible = True
                    frm_Materiais_Promocao_Agrupamento.lblCampanhaPromocional.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Promocao_Agrupamento.txtCampanhaPromocional, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Same three-column handling as the grouping form's promotion branch: code, name,
                ' and both date boxes from one date-checked third column.
                Case "frm_Materiais_Promocao"

                    frm_Materiais_Promocao.txt_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Promocao.lbl_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    ' IsDate guards each date assignment. A blank or non-date third column leaves
                    ' txt_DtInicio and txt_DtFim unchanged.
                    If IsDate(dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value) = True Then
                        frm_Materiais_Promocao.txt_DtInicio.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value
                    End If
                    If IsDate(dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value) = True Then
                        frm_Materiais_Promocao.txt_DtFim.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value
                    End If

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Promocao.txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Email_Configuracao_Email_Configuracao"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' Fills the collection e-mail account fields only. No Provider_Erro and no Tab
                ' follow, so focus stays where it was on the settings form.
                Case "frm_Financeiro_Configuracoes_CartaCobranca"

                    frm_Financeiro_Configuracoes.txtContaEmailCobranca.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Financeiro_Configuracoes.lblNomeContaEmailCobranca.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                Case "frm_Usuarios_Email_Configuracao"

                    frm_Usuarios.txt_Configuracao_Email.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Usuarios.lbl_Configuracao_Email.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios.txt_Configuracao_Email, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Code-only return for the country screen itself.
                Case "frm_Pais_Pais"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Estados_Pais"

                    frm_Estados.txt_Pais.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Estados.lbl_Pais.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Estados.txt_Pais, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Pais_Origem"

                    frm_Ordem_Servico.txt_Pais_De_Orgiem.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico.lbl_Pais_De_Orgiem.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico.txt_Pais_De_Orgiem, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Pais_Destino"

                    frm_Ordem_Servico.txt_Pais_De_Destino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico.lbl_Pais_De_Destino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico.txt_Pais_De_Destino, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Pais_Origem_Carga"

                    frm_Ordem_Servico.txt_Pais_Origem_Carga.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico.lbl_Pais_Origem_Carga.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico.txt_Pais_Origem_Carga, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Pais_Destino_Carga"

                    frm_Ordem_Servico.txt_Pais_Destino_Carga.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico.lbl_Pais_Destino_Carga.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico.txt_Pais_Destino_Carga, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Estados_Estados"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' State lookups usually return a code plus two descriptive columns. Many state
                ' Cases below join the second and third into one label.
                Case "frm_Filial_Configuracoes_Markup_UF_Estados"

                    frm_Filial_Configuracoes_Markup_UF.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    ' The label is the second column, " / ", then the third. With "A" and "B" it
                    ' shows "A / B". Some later state Cases use "/" without spaces, so label
                    ' formats differ between screens.
                    frm_Filial_Configuracoes_Markup_UF.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Configuracoes_Markup_UF.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Aliquota_DIFAL_FCP_Estados"

                    frm_Materiais_Aliquota_DIFAL_FCP.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Aliquota_DIFAL_FCP.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Aliquota_DIFAL_FCP.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Metas_Estados_Estados"

                    frm_Metas_Estados.txt_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Metas_Estados.lbl_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Metas_Estados.txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Grade_Tributaria_Duplicar_UF_Estados"

                    frm_Grade_Tributaria_Duplicar_UF.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Grade_Tributaria_Duplicar_UF.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Duplicar_UF.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Tabela_Frete_PedidoWeb_Itens_Estados"

                    frm_Tabela_Frete_PedidoWeb_Itens.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Tabela_Frete_PedidoWeb_Itens.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Tabela_Frete_PedidoWeb_Itens.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Transportador_Veiculos_Detalhamento_Estados"

                    frm_Transportador_Veiculos_Detalhamento.txt_UFVeiculo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    ' The separator here is "/" with no spaces: "A" and "B" show as "A/B". The two
                    ' trailer variants below keep the same format on their own boxes.
                    frm_Transportador_Veiculos_Detalhamento.lbl_UFVeiculo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador_Veiculos_Detalhamento.txt_UFVeiculo, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Transportador_Veiculos_Detalhamento_Reboque_Estados"

                    frm_Transportador_Veiculos_Detalhamento.txt_UFReboque.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Transportador_Veiculos_Detalhamento.lbl_UFReboque.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador_Veiculos_Detalhamento.txt_UFReboque, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Transportador_Veiculos_Detalhamento_Reboque_Extra_Estados"

                    frm_Transportador_Veiculos_Detalhamento.txt_UFReboque_Extra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Transportador_Veiculos_Detalhamento.lbl_UFReboque_Extra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador_Veiculos_Detalhamento.txt_UFReboque_Extra, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Entidades_Funcionario_Salarios_Estados"

                    frm_Entidades_Funcionario_Salarios.txt_UF_TitEleitor.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Entidades_Funcionario_Salarios.lbl_UF_TitEleitor.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Funcionario_Salarios.txt_UF_TitEleitor, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_UF_Consumo_Produto_NF_Estados"

                    frm_UF_Consumo_Produto_NF.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_UF_Consumo_Produto_NF.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_UF_Consumo_Produto_NF.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The only Case writing Variaveis.CodigoPesquisado, a different field from the
                ' Codigo_Pesquisado used elsewhere. It also takes the third column instead of the
                ' first.
                Case "frm_Busca_Dados_SEFAZ_UF"

                    ' The value comes from DS_CAMPO_TRES, so for this caller the useful datum sits
                    ' in the grid's last column.
                    Variaveis.CodigoPesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                Case "frm_Simulador_Venda_Estados_Origem"

                    frm_Simulador_Venda.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Simulador_Venda.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Simulador_Venda.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Simulador_Venda_Estados_Destino"

                    frm_Simulador_Venda.txt_UF_Destino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Simulador_Venda.lbl_UF_Destino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Simulador_Venda.txt_UF_Destino, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Estados"

                    frm_NotaFiscal_Entrada_Documento_Arrecadacao.txt_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_NotaFiscal_Entrada_Documento_Arrecadacao.lbl_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Documento_Arrecadacao.txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Notas_Faturamento_Documento_Arrecadacao_Estados"

                    frm_Notas_Faturamento_Documento_Arrecadacao.txt_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Notas_Faturamento_Documento_Arrecadacao.lbl_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Documento_Arrecadacao.txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The vehicles form takes only the second column in its labels, while the vehicle
                ' detail form above joins second and third for the same kind of boxes.
                Case "frm_Transportador_Veiculos_Estados"

                    frm_Transportador_Veiculos.txt_UFVeiculo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Transportador_Veiculos.lbl_UFVeiculo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador_Veiculos.txt_UFVeiculo, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Transportador_Veiculos_Reboque_Estados"

                    frm_Transportador_Veiculos.txt_UFReboque.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Transportador_Veiculos.lbl_UFReboque.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador_Veiculos.txt_UFReboque, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Transportador_Veiculos_Reboque_Extra_Estados"

                    frm_Transportador_Veiculos.txt_UFReboque_Extra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Transportador_Veiculos.lbl_UFReboque_Extra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador_Veiculos.txt_UFReboque_Extra, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The cities form has a third control, ed_UF, so all three grid columns are
                ' written to separate controls.
                Case "frm_Cidades_Estados"

                    frm_Cidades.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Cidades.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value
                    ' ed_UF receives the third column on its own, while lbl_UF keeps just the
                    ' second.
                    frm_Cidades.ed_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Cidades.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_NBS_Estado_Estados"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Contabilidade_Cadastro_de_Complementares_Estados"

                    frm_Contabilidade_Cadastro_de_Complementares.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Contabilidade_Cadastro_de_Complementares.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Contabilidade_Cadastro_de_Complementares.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Grade_Tributaria_Itens_Estados"

                    frm_Grade_Tributaria_Itens.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Grade_Tributaria_Itens.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Itens.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Grade_Tributaria_Manutencao_Estados"

                    frm_Grade_Tributaria_Manutencao.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Grade_Tributaria_Manutencao.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Manutencao.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Fills the state box and a joined "A/B" label. Provider_Erro is called, but no
                ' Tab is queued in this Case.
                Case "frm_Filial_Substituto_Tributario_Estados"

                    frm_Filial_Substituto_Tributario.txt_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Filial_Substituto_Tributario.lbl_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & "/" & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    ' Without a SendKeys call, focus stays on the state box after the lookup
                    ' closes, unlike the neighbouring state Cases.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Substituto_Tributario.txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                Case "frm_Formularios_Formularios"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Programas_Externos_Formularios"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Atividade_Federal_Atividade_Federal"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Clientes_Atividade_Federal"

                    frm_Clientes.txt_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Clientes.lbl_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Vendedor_Atividade_Federal"

                    frm_Vendedor.txt_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Vendedor.lbl_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Vendedor.txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Fornecedor_Atividade_Federal"

                    frm_Fornecedor.txt_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Fornecedor.lbl_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Transportador_Atividade_Federal"

                    frm_Transportador.txt_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Transportador.lbl_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Servicos_Atividade_Federal"

                    frm_Servicos.txt_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Servicos.lbl_Atividade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos.txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Line picks for the two cheque movement forms clear the error mark but send no
                ' Tab, so focus stays on txt_Linha.
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha"

                    frm_Financeiro_Cheques_Emitidos_Movimentacao.txt_Linha.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Financeiro_Cheques_Emitidos_Movimentacao.lbl_Linha.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    ' The next Case follows directly. With no Tab sent, any handler the target
                    ' form runs on leaving the box does not fire from this pick.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos_Movimentacao.txt_Linha, "", ErrorIconAlignment.MiddleLeft)
                Case "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"

                    frm_Financeiro_Cheques_Recebidos_Movimentacao.txt_Linha.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Financeiro_Cheques_Recebidos_Movimentacao.lbl_Linha.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos_Movimentacao.txt_Linha, "", ErrorIconAlignment.MiddleLeft)
                ' Code-only return for the unit screen.
                Case "frm_Materiais_Unidade_Unidade"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                Case "frm_Materiais_Unidade_Indice"

                    frm_Materiais.txt_Unidade_Indice.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais.lbl_Unidade_Indice.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Unidade_Indice, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_FCI_Unidade"

                    frm_Materiais_FCI.txt_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_FCI.lbl_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_FCI.txt_Unidade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Writes into the current row of the import grid on another form instead of into a
                ' text box. The cells are addressed by column name, so dgv_NFe must have
                ' CD_UNIDADE_CONVERSAO and DS_UNIDADE_CONVERSAO columns.
                Case "frm_Importar_NFe_Produtos_Semelhantes"

                    ' Only dgv_NFe.CurrentRow receives the unit. The _Multiplo Case below spreads
                    ' it over every selected row instead.
                    frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.CurrentRow.Cells("CD_UNIDADE_CONVERSAO").Value = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.CurrentRow.Cells("DS_UNIDADE_CONVERSAO").Value = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    SendKeys.Send("{TAB}")

                ' Applies one chosen unit to many import rows at once.
                Case "frm_Importar_NFe_Produtos_Semelhantes_Multiplo"

                    ' Int64 counter from 0 to RowCount minus 1. An empty dgv_NFe makes the range 0
                    ' to -1, so the loop body never runs.
                    For icont As Int64 = 0 To frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.RowCount - 1

                        ' Only rows marked Selected are written. With 4 rows and rows 0 and 2
                        ' selected, those two get the unit code and description and rows 1 and 3
                        ' keep their values. With nothing selected, nothing is written.
                        If frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.Rows(icont).Selected = True Then

                            frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.Rows(icont).Cells("CD_UNIDADE_CONVERSAO").Value = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                            frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.Rows(icont).Cells("DS_UNIDADE_CONVERSAO").Value = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                        End If

                    Next icont

                    ' The Tab is queued whether or not any row was changed.
                    SendKeys.Send("{TAB}")

                Case "frm_Compras_Ordem_Compra_Itens_Unidade"

                    frm_Compras_Ordem_Compra_Itens.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Compras_Ordem_Compra_Itens.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Ordem_Compra_Itens.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Servico_Materia_Prima_Unidade"

                    frm_Ordem_Servico_Materia_Prima.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Ordem_Servico_Materia_Prima.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico_Materia_Prima.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Contagem_Estoque_Itens_Unidade"

                    frm_Materiais_Contagem_Estoque_Itens.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Contagem_Estoque_Itens.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Contagem_Estoque_Itens.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Fornecedor_Unidade"

                    frm_Materiais_Fornecedor.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Fornecedor.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Fornecedor.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Servicos_Unidade"

                    frm_Servicos.txt_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Servicos.lbl_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos.txt_Unidade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Unidade"

                    frm_Materiais.txt_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais.lbl_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Unidade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Lotes_Unidade"

                    frm_Lotes.txt_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Lotes.lbl_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Lotes.txt_Unidade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_NotaFiscal_Entrada_Itens_Unidade"

                    frm_NotaFiscal_Entrada_Itens.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_NotaFiscal_Entrada_Itens.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Outras_Notas_Itens_Unidade"

                    frm_Outras_Notas_Itens.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Outras_Notas_Itens.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Itens.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Requisicao_Itens_Unidade"

                    frm_Requisicao_Itens.txt_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Requisicao_Itens.lbl_Unidade_Conversao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Itens.txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFSe_NotaFiscal_Entrada_CadastroServicoUnidade"

                    frm_Importar_NFSe_NotaFiscal_Entrada.txt_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Importar_NFSe_NotaFiscal_Entrada.lbl_Unidade.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFSe_NotaFiscal_Entrada.txt_Unidade, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Grade_Tributaria_Grade_Tributaria"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' Both frm_CME enquadramento and frm_Materiais CEST take the label from the third
                ' column and send no Provider_Erro call or Tab.
                Case "frm_CME_EnquadramentoIPI"

                    frm_CME.txtEnquadramentoIPI.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_CME.lblEnquadramentoIPI.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                Case "frm_Materiais_CEST"

                    frm_Materiais.txt_Cest.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais.lbl_Cest.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                ' Two report caller names share this Case and both write frm_Rel_Faturamento's
                ' state fields. Report Cases can also accept several rows at once.
                Case "frm_Rel_Faturamento_Metas_Vendas_Estados", "frm_Rel_Faturamento_Metas_Venda_Analise_Estados"

                    ' The target control names are stored as strings in txt_Relatorio and
                    ' lbl_Relatorio before either path runs, so both the multi-row and the
                    ' single-row branch have them set.
                    txt_Relatorio = "txt_Estado"
                    lbl_Relatorio = "lbl_Estado"

                    ' More than one highlighted row switches to multi-selection. With exactly one
                    ' row, even if CurrentRow differs from it, the single-row assignment below
                    ' uses CurrentRow.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        ' Multi_Selecao runs first, then Multi_Selecao_Relatorios. This order is
                        ' kept in every report Case.
                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        ' Leaving the Select skips the single-row assignment,
                        ' Selecionar_Relatorios and the Tab, but Me.Close after End Select still
                        ' runs.
                        Exit Select

                    End If

                    ' Single-row path: the code goes to txt_Estado and the "A / B" joined label to
                    ' lbl_Estado.
                    frm_Rel_Faturamento.txt_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Faturamento.lbl_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                    ' Selecionar_Relatorios is called only on the single-row path, after the
                    ' fields are filled and before the Tab is queued.
                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                ' Same multi-or-single structure as the state report, here for warehouses on
                ' frm_Rel_Materiais. The label takes just the second column.
                Case "frm_Rel_Materiais_Almoxarifado"

                    txt_Relatorio = "txt_Almoxarifado"
                    lbl_Relatorio = "lbl_Almoxarifado"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Materiais.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Materiais.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                ' Registration report state pick. Control names "txt_UF" and "lbl_UF" are stored
                ' before branching.
                Case "frm_Rel_Cadastros_UF_Estados"

                    txt_Relatorio = "txt_UF"
                    lbl_Relatorio = "lbl_UF"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Cadastros.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Cadastros.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Faturamento_Estados"

                    txt_Relatorio = "txt_UF"
                    lbl_Relatorio = "lbl_UF"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Faturamento.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Faturamento.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Faturamento_Estados_Busca"

                    txt_Relatorio = "txt_Estado"
                    lbl_Relatorio = "lbl_Estado"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Faturamento.txt_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Faturamento.lbl_Estado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                ' Writes to the service-provision state pair on the billing report. The stored
                ' names must match those controls exactly.
                Case "frm_Rel_Faturamento_Estados_Prestacao_Servico"

                    txt_Relatorio = "txt_UF_Prestacao_Servico"
                    lbl_Relatorio = "lbl_UF_Prestacao_Servico"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Faturamento.lbl_UF_Prestacao_Servico.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_UF_Prestacao_Servico, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Fiscal_Estados"

                    txt_Relatorio = "txt_UF"
                    lbl_Relatorio = "lbl_UF"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Fiscal.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Fiscal.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " / " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                ' Promotion pick on the materials report, with the same multi-row switch and a
                ' plain second-column label.
                Case "frm_Rel_Materiais_Promocao"

                    txt_Relatorio = "txt_Promocao"
                    lbl_Relatorio = "lbl_Promocao"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Materiais.txt_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Materiais.lbl_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Faturamento_Promocao"

                    txt_Relatorio = "txt_Promocao"
                    lbl_Relatorio = "lbl_Promocao"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        Multi_Selecao()

                        Multi_Selecao_Relatorios()

                        Exit Select

                    End If

                    frm_Rel_Faturamento.txt_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Rel_Faturamento.lbl_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    Selecionar_Relatorios()

                    SendKeys.Send("{TAB}")

                ' The label screen accepts several promotions but calls only Multi_Selecao,
                ' without Multi_Selecao_Relatorios, and does not use txt_Relatorio or
                ' lbl_Relatorio.
                Case "frm_Materiais_Etiquetas_Nome_Promocao"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then

                        ' The multi-row path ends here, so neither the single-row fields nor the
                        ' Tab are applied.
                        Multi_Selecao()
                        Exit Select

                    End If

                    frm_Materiais_Etiquetas.txt_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Etiquetas.lbl_Promocao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Entidades_Manutencao_Estados"

                    frm_Entidades_Manutencao.txt_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Entidades_Manutencao.lbl_UF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Manutencao.txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Two caller names write the same credit-analysis fields on
                ' frm_Financeiro_Titulos_APagar_Parcelas.
                Case "frm_Financeiro_Titulos_APagar_Parcelas_Conta_Corrente_Analise_Credito",
                     "frm_Conta_Corrente_Analise_Credito"

                    frm_Financeiro_Titulos_APagar_Parcelas.txt_Conta_Corrente_Analise_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    ' The label is the second column, " - Conta: ", then the third. With "A" and
                    ' "9" it shows "A - Conta: 9".
                    frm_Financeiro_Titulos_APagar_Parcelas.lbl_Conta_Corrente_Analise_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " - Conta: " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Titulos_APagar_Parcelas.txt_Conta_Corrente_Analise_Credito, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The import declaration view fills its clearance state box and label from the
                ' first two columns, then follows the usual clear-and-Tab steps.
                Case "DeclaracaoImportacaoView_Estados"

                    DeclaracaoImportacaoView.txtUfDesembaraco.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    DeclaracaoImportacaoView.lblUfDesembaraco.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, DeclaracaoImportacaoView.txtUfDesembaraco, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Second caller name for the transfer entry warehouse. It writes the same controls
                ' as the _Almoxarifado_Entrada Case above.
                Case "frmTransferenciaAlmoxarifado_Entrada"

                    frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Almoxarifado_Transferencias.lbl_Almoxarifado_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Entrada, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frmTransferenciaAlmoxarifado_Saida"

                    frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Almoxarifado_Transferencias.lbl_Almoxarifado_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Saida, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Code-only return for the title situation screen.
                Case "frmSituacaoTitulos"

                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' Fills the situation box on the settlement form and clears its error mark, but
                ' sends no Tab.
                Case "frm_Financeiro_Baixa_TitulosSituacaoTitulo"

                    frm_Financeiro_Baixa_Titulos.txtSituacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Financeiro_Baixa_Titulos.lblSituacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txtSituacao, "", ErrorIconAlignment.MiddleLeft)

                ' Stores the first column in DeclaracaoImportacaoImportarView.Cd_Almo_Grid rather
                ' than in a control. No Tab is sent.
                Case "DeclaracaoImportacaoImportarView_Grid"

                    ' The view's Cd_Almo_Grid member receives the code as the raw cell value.
                    DeclaracaoImportacaoImportarView.Cd_Almo_Grid = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                ' Two caller names fill frm_Materiais_Classificacao_Item with all three columns,
                ' each into its own text box.
                Case "frm_Materiais_Classificacao_Classificacao_Item",
                     "frm_Materiais_Classificacao_Item_Classificacao_Item"

                    frm_Materiais_Classificacao_Item.txt_Codigo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Classificacao_Item.txt_Classificacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value
                    frm_Materiais_Classificacao_Item.txt_OBS.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Classificacao_Item.txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Fills the classification form's three boxes and also returns the code through
                ' Codigo_Pesquisado, so both routes carry the pick.
                Case "frm_Materiais_Classificacao_Item_Classificacao"

                    frm_Materiais_Classificacao.txt_Codigo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Classificacao.txt_Classificacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value
                    frm_Materiais_Classificacao.txt_OBS.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Classificacao.txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)

                    ' The code is stored after the error mark is cleared and before the Tab is
                    ' queued. It is the same first-column value already written to txt_Codigo.
                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value

                    SendKeys.Send("{TAB}")

                ' The item classification label on the materials form joins the second and third
                ' columns with " - ".
                Case "frm_Materiais_Classificacao_Item"

                    frm_Materiais.txt_Classificacao_item.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais.lbl_Classificacao_item.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value & " - " & dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_TRES").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Classificacao_item, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' Origin warehouse of the item update form. The _Destino Case below fills the
                ' destination pair on the same form.
                Case "frm_Atualiza_Almoxarifado_Item"

                    frm_Atualiza_Almoxarifado_Item.txt_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Atualiza_Almoxarifado_Item.lbl_Almoxarifado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Atualiza_Almoxarifado_Item.txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                Case "frm_Atualiza_Almoxarifado_Item_Destino"

                    frm_Atualiza_Almoxarifado_Item.txt_AlmoxarifadoDestino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Atualiza_Almoxarifado_Item.lbl_AlmoxarifadoDestino.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Atualiza_Almoxarifado_Item.txt_AlmoxarifadoDestino, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

                ' The bare "frm_CME" name fills the presumed-benefit code and label only, with no
                ' Provider_Erro call and no Tab.
                Case "frm_CME"

                    frm_CME.txtCodigoBeneficioPresumido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_CME.lblBeneficioPresumido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

                ' Last Case: the campaign code and name for the bulk promotion delete screen,
                ' written without a Provider_Erro call or a Tab.
                Case "frm_Materiais_Promocao_Exclusao_Multipla"

                    frm_Materiais_Promocao_Exclusao_Multipla.txtCampanhaPromocional.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                    frm_Materiais_Promocao_Exclusao_Multipla.lblCampanhaPromocional.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value

            End Select

            ' Uma vez que não estou podendo apresentar merge dos procedimentos acima, chamo a sua atenção agora, 
            ' para o seguinte comentário. Caso você tenha que executar mais de um comando para atender a uma 
            ' determinada necessidade, como o exemplo de transferência de valores para o campo Análise de crédito, 
            ' ou comando para retirada de vários dados quando chama a pesquisa por uma nota fiscal, coloque todos 
            ' esses comandos dentro do bloco de um Case. Lembre-se que com foi descrito no comentário acima esses 
            ' comandos devem ser pré-testados antes de executados.

            Me.Close()

        Catch ex As Exception
            ' Errors are reported with the message, "Natureza do Evento: " and the current
            ' method's name, plus the form name. Because Me.Close is skipped, the lookup stays
            ' open after the report.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
