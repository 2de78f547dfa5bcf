' Shows the change-log entries recorded for whatever record another screen currently has open. The
' calling screen identifies itself through the shared frm_Chamou variable, with frm_Nome as a
' fallback. Pesquisar turns that name into a WHERE clause on DS_TABELA and usually
' CD_CHAVE_TABELA, normalizing each key through Valor_Chave and restricting the rows to the
' current database. It then loads DBO.SEL_LOG into a DataSet that feeds both the grid and the
' navigation bar. The search runs once when the form is shown and again on the Cd_Pesquisar key or
' the search button; closing the form clears the shared caller names.
Imports System.Data
Imports ADODB
''' <summary>
''' Relies on module-level state set before the form opens: frm_Chamou or frm_Nome name the caller,
''' and Codigo_Pesquisado, Codigo_Empresa and Codigo_Filial supply keys for the cases that do not
''' read a control. Each handler wraps its work in Try and hands exceptions to Trata_Erros, with the
''' failing method's name appended to the message.
''' </summary>
Public Class frm_PesqLog_Alteracoes

    ''' <summary>
    ''' Borrows the main form's image list for the navigation bar and the four buttons instead of
    ''' holding images of its own. The icons therefore change whenever frm_Principal.img_Menus
    ''' changes.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' The indices 3, 7, 8 and 9 are fixed positions in the shared list, so reordering
            ' img_Menus changes these icons. An index past the end raises, is reported through the
            ' Catch, and leaves the remaining buttons without images.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch vException As Exception
            ' The method name comes from reflection rather than a literal string, so the report
            ' stays correct if the method is renamed. Every handler below repeats this same
            ' reporting pattern.
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes a record key before it is pasted into the log filter. The text is trimmed, parsed
    ''' as a 64-bit integer under the invariant culture, and written back in invariant form, so only
    ''' digits with an optional sign reach the SQL. For example, " 0042 " becomes "42" and "-7"
    ''' stays "-7". Text such as "12A", an empty label, Nothing, or a value beyond the range of Long
    ''' raises FormatException. Pesquisar's Catch turns that exception into a Trata_Erros report,
    ''' and the query never runs.
    ''' </summary>
    Private Function Valor_Chave(ByVal vValor As String) As String
        Dim vNumero As Long
        ' NumberStyles.Integer accepts only surrounding white space and one leading sign. Decimal
        ' points, group separators and currency symbols all make TryParse fail, as does overflow
        ' past Long.MaxValue or Long.MinValue. The Nothing test comes first because OrElse stops
        ' there, which keeps Trim from being called on a null reference.
        If vValor Is Nothing OrElse Not Long.TryParse(vValor.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, vNumero) Then
            Throw New FormatException("Código inválido para pesquisa do histórico: " & vValor)
        End If
        ' Returning the reformatted number rather than the trimmed text drops leading zeros and a
        ' plus sign. Both "+15" and "015" come back as "15", so the same record always produces
        ' the same literal in the filter.
        Return vNumero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Builds the log filter for the caller, queries DBO.SEL_LOG into a fresh DataSet, and rebinds
    ''' the grid and navigation bar. The steps run in a fixed order: log-database check, caller
    ''' fallback, per-form filter, TBL override, empty-filter check, database restriction, and only
    ''' then the query. Any exit before the query leaves the grid showing whatever it held before.
    ''' </summary>
    Private Sub Pesquisar()
        ' vSql holds only the condition body built by the cases below; vSql_Complemento holds the
        ' complete SELECT statement sent to Set_Data_Pesquisa.
        Dim vSql As String = ""
        Dim vSql_Complemento As String = ""
        ' A new DataSet and BindingSource are created on every call, so a second search never adds
        ' rows to the first. The grid and navigator are repointed to these new objects only when
        ' rows come back.
        Dim Ds_Grupo As New DataSet
        Dim Bs_Grupo As New BindingSource

        Try
            ' X_Database_Log is a shared flag. When it is False the user is warned and the method
            ' returns before building any filter or touching the database.
            If X_Database_Log = False Then
                MsgBox("Banco de Dados de Log não Localizado!" & vbNewLine &
                       "[Contate o Administrador do Sistema].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Repeats the fallback from the Shown handler, so a search started from the key or the
            ' button also works when the caller set only frm_Nome.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            ' Each Case maps a calling form's name to the DS_TABELA value its changes are logged
            ' under. Most cases also read the record key from a label, text box or ed_ control on
            ' that form's default instance, so the caller must still be showing the record when
            ' the search runs. A name that no Case lists leaves vSql empty.
            Select Case frm_Chamou
                Case "frm_Materiais_Contagem_Estoque"
                    ' Which control holds the key is fixed per case: this header screen uses
                    ' lbl_Cod, while its item screen on the next case uses lbl_ID. A blank or
                    ' non-numeric value in the chosen control aborts the whole search through the
                    ' Catch.
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_CONTAGEM_ESTOQUE') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Contagem_Estoque.lbl_Cod.Text) & ")"
                Case "frm_Materiais_Contagem_Estoque_Itens"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Contagem_Estoque_Itens.lbl_ID.Text) & ")"
                ' frm_ScriptSQL and the duplication, maintenance and recalculation screens that
                ' follow filter by DS_TABELA alone. They return every entry logged under that name
                ' in the current database, whatever the record.
                Case "frm_ScriptSQL"
                    vSql = "(DS_TABELA = 'SCRIPT_SQL')"
                Case "frm_Materiais_Estoque_Minimo_Filial"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Estoque_Minimo_Filial.lbl_ID.Text) & ")"
                Case "frm_CME_Duplicar"
                    vSql = "(DS_TABELA = 'NATUREZA_ESTOQUE_DUPLICAR')"
                Case "frm_Tipo_Documentos_Duplicar"
                    vSql = "(DS_TABELA = 'TIPO_DOCUMENTO_DUPLICAR')"
                Case "frm_Materiais_Manutencao"
                    vSql = "(DS_TABELA = 'MANUTENCAO_MATERIAIS')"
                Case "frm_Tabela_Precos_Manutencao"
                    vSql = "(DS_TABELA = 'MANUTENCAO_TABELA_PRECO')"
                Case "frm_Recalcula_Estoque"
                    vSql = "(DS_TABELA = 'RECALCULO_ESTOQUE')"
                ' These configuration screens have no key control. The key is the CD_ID found in
                ' the configuration table for the current Codigo_Empresa. The status text is set
                ' first, and DoEvents lets the main window repaint it before the lookup blocks.
                Case "frm_Empresa_Configuracao_Exportacao_CTB"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    ' Busca_Campo_Tabela receives this method's and this form's names, followed by
                    ' the column, the table and the condition text. Codigo_Empresa is concatenated
                    ' into the condition exactly as stored.
                    Dim vCodigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    ' A result that IsNumeric rejects ends the search without a message, before
                    ' any loading indicator or query. A numeric CD_ID is pasted into the filter as
                    ' returned.
                    If Not IsNumeric(vCodigo) Then
                        Exit Sub
                    End If
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB') AND (CD_CHAVE_TABELA = " & vCodigo & ")"
                ' The Markup, Serasa, Sintegra and SPED settings use the same lookup, but their
                ' condition combines Codigo_Filial with Codigo_Empresa, so the CD_ID found belongs
                ' to the current branch code and company code together.
                Case "frm_Filial_Configuracoes_Markup"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    Dim vCodigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    If Not IsNumeric(vCodigo) Then
                        Exit Sub
                    End If
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP') AND (CD_CHAVE_TABELA = " & vCodigo & ")"
                Case "frm_Filial_Configuracoes_Serasa"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    Dim vCodigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    If Not IsNumeric(vCodigo) Then
                        Exit Sub
                    End If
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA') AND (CD_CHAVE_TABELA = " & vCodigo & ")"
                Case "frm_Filial_Configuracoes_Sintegra"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    Dim vCodigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    If Not IsNumeric(vCodigo) Then
                        Exit Sub
                    End If
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA') AND (CD_CHAVE_TABELA = " & vCodigo & ")"
                Case "frm_Filial_Configuracoes_SPED"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    Dim vCodigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    If Not IsNumeric(vCodigo) Then
                        Exit Sub
                    End If
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SPED') AND (CD_CHAVE_TABELA = " & vCodigo & ")"
                Case "frm_Notas_Faturamento_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_CONFIGURACOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_Ordem_Servico_Simplificado"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_SERVICO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Servico_Simplificado.lbl_Cod.Text) & ")"
                ' frm_Clientes, frm_Clientes_Simplificado, frm_Transportador, frm_Vendedor,
                ' frm_Fornecedor and frm_Funcionario all log under TBL_ENTIDADES, so only the key
                ' tells their entries apart. frm_Clientes keeps its key in txt_Codigo; the others
                ' use lbl_Cod.
                Case "frm_Clientes"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Clientes.txt_Codigo.Text) & ")"
                Case "frm_Clientes_Simplificado"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Clientes_Simplificado.lbl_Cod.Text) & ")"
                Case "frm_Transportador"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Transportador.lbl_Cod.Text) & ")"
                Case "frm_Vendedor"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Vendedor.lbl_Cod.Text) & ")"
                Case "frm_Fornecedor"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Fornecedor.lbl_Cod.Text) & ")"
                Case "frm_Configuracao_Padrao_Sistema"
                    vSql = "(DS_TABELA = 'TBL_CONFIGURACOES_PADRAO_SISTEMA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Configuracao_Padrao_Sistema.lbl_Cod.Text) & ")"
                Case "frm_Funcionario"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Funcionario.lbl_Cod.Text) & ")"
                ' frm_Materiais and frm_Servicos share TBL_MATERIAIS, and both read txt_Codigo. A
                ' material and a service with the same code therefore show the same log entries.
                Case "frm_Materiais"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais.txt_Codigo.Text) & ")"
                Case "frm_Servicos"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Servicos.txt_Codigo.Text) & ")"
                Case "frm_Atividade_Federal"
                    vSql = "(DS_TABELA = 'TBL_ATIVIDADE_FEDERAL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Atividade_Federal.lbl_Cod.Text) & ")"
                Case "frm_Importar_Arquivos"
                    vSql = "(DS_TABELA = 'TBL_BIBLIOTECA_DOCUMENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Importar_Arquivos.lbl_Cod.Text) & ")"
                Case "frm_Biblioteca_Documentos_Pastas"
                    vSql = "(DS_TABELA = 'TBL_BIBLIOTECA_DOCUMENTOS_PASTAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Biblioteca_Documentos_Pastas.lbl_Cod.Text) & ")"
                Case "frm_CFOP"
                    vSql = "(DS_TABELA = 'TBL_CFOP') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_CFOP.lbl_Cod.Text) & ")"
                Case "frm_CME"
                    vSql = "(DS_TABELA = 'TBL_CME') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_CME.txt_Codigo.Text) & ")"
                Case "frm_CME_Contabilizacao"
                    vSql = "(DS_TABELA = 'TBL_CME_CONTABILIZACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_CME_Contabilizacao.lbl_Cod.Text) & ")"
                Case "frm_Compras_Cotacao"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_COTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Cotacao.lbl_Cod.Text) & ")"
                Case "frm_Compras_Cotacao_Itens"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_COTACAO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Cotacao_Itens.lbl_ID.Text) & ")"
                Case "frm_NotaFiscal_Entrada"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_NOTAFISCAL_ENTRADA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NotaFiscal_Entrada.lbl_Cod.Text) & ")"
                Case "frm_NotaFiscal_Entrada_Itens"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NotaFiscal_Entrada_Itens.lbl_ID.Text) & ")"
                Case "frm_NotaFiscal_Entrada_Itens_Numero_Serie"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NotaFiscal_Entrada_Itens_Numero_Serie.lbl_Cod.Text) & ")"
                Case "frm_NotaFiscal_Entrada_Imposto_Retido"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NotaFiscal_Entrada_Imposto_Retido.lbl_ID.Text) & ")"
                Case "frm_Compras_Ordem_Compra"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_ORDEM_COMPRA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Ordem_Compra.lbl_Cod.Text) & ")"
                Case "frm_Compras_Ordem_Compra_Itens"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_ORDEM_COMPRA_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Ordem_Compra_Itens.lbl_ID.Text) & ")"
                Case "frm_Compras_Solicitacao"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_SOLICITACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Solicitacao.lbl_Cod.Text) & ")"
                Case "frm_Compras_Solicitacao_Itens"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_SOLICITACAO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Solicitacao_Itens.lbl_ID.Text) & ")"
                ' Header and item entries are searched together, using an OR on DS_TABELA. A
                ' numeric lbl_ID is used as the key; otherwise lbl_Cod is used. Either way, that
                ' single key is applied to both table names.
                Case "frm_Compras_Solicitacao_Transferencias"
                    If IsNumeric(frm_Compras_Solicitacao_Transferencias.lbl_ID.Text) Then
                        vSql = "(DS_TABELA = 'TBL_COMPRAS_SOLICITACAO' OR DS_TABELA = 'TBL_COMPRAS_SOLICITACAO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Solicitacao_Transferencias.lbl_ID.Text) & ")"
                    Else
                        vSql = "(DS_TABELA = 'TBL_COMPRAS_SOLICITACAO' OR DS_TABELA = 'TBL_COMPRAS_SOLICITACAO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Solicitacao_Transferencias.lbl_Cod.Text) & ")"
                    End If
                Case "frm_Contabil_Historicos"
                    vSql = "(DS_TABELA = 'TBL_CONTABIL_HISTORICO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Contabil_Historicos.txt_Codigo.Text) & ")"
                Case "frm_Contabil_Lancamentos_CTB"
                    vSql = "(DS_TABELA = 'TBL_CONTABIL_LANCAMENTOS_CTB') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Contabil_Lancamentos_CTB.lbl_Cod.Text) & ")"
                Case "frm_Plano_Contas"
                    vSql = "(DS_TABELA = 'TBL_CONTABIL_PLANO_CONTAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Plano_Contas.txt_Codigo.Text) & ")"
                Case "frm_Plano_Contas_Gerencial"
                    vSql = "(DS_TABELA = 'TBL_CONTABIL_PLANO_CONTAS_GERENCIAL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Plano_Contas_Gerencial.txt_Codigo.Text) & ")"
                Case "frm_Tabela_Contabil"
                    vSql = "(DS_TABELA = 'TBL_CONTABIL_TABELA_CONTABIL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Tabela_Contabil.lbl_Cod.Text) & ")"
                Case "frm_Contrato_Venda"
                    ' frm_Contrato_Venda is one of the few screens whose key lives in an ed_
                    ' control, ed_Contrato, rather than a lbl_ or txt_ control.
                    vSql = "(DS_TABELA = 'TBL_CONTRATOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Contrato_Venda.ed_Contrato.Text) & ")"
                Case "frm_Controle_Entrega"
                    vSql = "(DS_TABELA = 'TBL_CONTROLE_ENTREGAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Controle_Entrega.lbl_Cod.Text) & ")"
                Case "frm_Centro_Custos"
                    vSql = "(DS_TABELA = 'TBL_CUSTOS_CENTRO_CUSTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Centro_Custos.txt_Codigo.Text) & ")"
                Case "frm_Departamentos"
                    vSql = "(DS_TABELA = 'TBL_DEPARTAMENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Departamentos.lbl_Cod.Text) & ")"
                Case "frm_Empresa"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Empresa.lbl_Cod.Text) & ")"
                Case "frm_Filial"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Filial.txt_Codigo.Text) & ")"
                Case "frm_Filial_Dados_Adicionais"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Filial_Dados_Adicionais.lbl_Cod.Text) & ")"
                Case "frm_Filial_Receita_Crea"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_RECEITAS_CREA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Filial_Receita_Crea.lbl_Cod.Text) & ")"
                Case "frm_Filial_Serie_NF"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_SERIE_NOTAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Filial_Serie_NF.lbl_Cod.Text) & ")"
                Case "frm_Filial_Substituto_Tributario"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Filial_Substituto_Tributario.lbl_ID.Text) & ")"
                Case "frm_Empresa_Fluxograma_Faturamento"
                    vSql = "(DS_TABELA = 'TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Empresa_Fluxograma_Faturamento.lbl_ID.Text) & ")"
                Case "frm_Cidades"
                    vSql = "(DS_TABELA = 'TBL_ENDERECO_CIDADES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Cidades.lbl_Cod.Text) & ")"
                Case "frm_Estados"
                    vSql = "(DS_TABELA = 'TBL_ENDERECO_ESTADOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Estados.lbl_Cod.Text) & ")"
                Case "frm_Pais"
                    vSql = "(DS_TABELA = 'TBL_ENDERECO_PAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pais.lbl_Cod.Text) & ")"
                Case "frm_Contatos"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_CONTATOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Contatos.lbl_Cod.Text) & ")"
                Case "frm_Entidades_Dados_Adicionais"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_DADOS_ADICIONAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Dados_Adicionais.lbl_Cod.Text) & ")"
                Case "frm_Entidades_Dependentes"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_DEPENDENTES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Dependentes.lbl_ID.Text) & ")"
                Case "frm_Entidades_Grupos"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_GRUPO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Grupos.lbl_Cod.Text) & ")"
                Case "frm_Origem"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_ORIGENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Origem.lbl_Cod.Text) & ")"
                Case "frm_Entidades_Tipos"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_TIPO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Tipos.lbl_Cod.Text) & ")"
                Case "frm_Transportador_Veiculos"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_VEICULOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Transportador_Veiculos.lbl_Cod.Text) & ")"
                Case "frm_Vendedor_Comissao"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_VENDEDORES_COMISSOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Vendedor_Comissao.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Boletos_Carteira"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_BOLETOS_CARTEIRAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Boletos_Carteira.txt_Codigo.Text) & ")"
                Case "frm_Financeiro_Boletos_Comando"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_BOLETOS_COMANDOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Boletos_Comando.txt_Codigo.Text) & ")"
                Case "frm_Financeiro_Boletos_Convenio"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_BOLETOS_CONVENIOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Boletos_Convenio.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Boletos_Especies"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_BOLETOS_ESPECIES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Boletos_Especies.txt_Codigo.Text) & ")"
                Case "frm_Carteira"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CARTEIRA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Carteira.lbl_Cod.Text) & ")"
                Case "frm_Ordem_Producao_Custos_Agregados"
                    ' This form's key control is named txtCodigo, without the underscore the other
                    ' screens use, so a rename that follows the common pattern would break this
                    ' case.
                    vSql = "(DS_TABELA = 'TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Producao_Custos_Agregados.txtCodigo.Text) & ")"
                Case "frm_Ordem_Producao_Custos_Agregados_Itens"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Producao_Custos_Agregados_Itens.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Cheques_Emitidos"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CHEQUES_EMITIDOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Cheques_Emitidos.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Cheques_Recebidos"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CHEQUES_RECEBIDOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Cheques_Recebidos.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Conta_Corrente"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CONTA_CORRENTE') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Conta_Corrente.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Lancamentos_Diarios"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Lancamentos_Diarios.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Conta_Corrente_Transferencias"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Conta_Corrente_Transferencias.lbl_Cod.Text) & ")"
                Case "frm_Forma_Pagamento"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_FORMAS_PAGAMENTO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Forma_Pagamento.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Moedas"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_MOEDAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Moedas.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Moedas_Cotacao"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_MOEDAS_COTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Moedas_Cotacao.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Projecoes"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_PROJECOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Projecoes.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Recibos"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_RECIBO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Recibos.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Titulos_APagar"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_TITULOS_APAGAR') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Titulos_APagar.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Titulos_AReceber"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_TITULOS_ARECEBER') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Titulos_AReceber.lbl_Cod.Text) & ")"
                Case "frm_Formularios"
                    vSql = "(DS_TABELA = 'TBL_FORMULARIOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Formularios.lbl_Cod.Text) & ")"
                Case "frm_Fracionamento"
                    vSql = "(DS_TABELA = 'TBL_FRACIONAMENTO_PRODUCAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Fracionamento.lbl_Cod.Text) & ")"
                Case "frm_Fracionamento_Entrada"
                    vSql = "(DS_TABELA = 'TBL_FRACIONAMENTO_PRODUCAO_ENTRADA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Fracionamento_Entrada.lbl_ID.Text) & ")"
                Case "frm_Fracionamento_Saida"
                    vSql = "(DS_TABELA = 'TBL_FRACIONAMENTO_PRODUCAO_SAIDA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Fracionamento_Saida.lbl_ID.Text) & ")"
                Case "frm_Impostos"
                    vSql = "(DS_TABELA = 'TBL_IMPOSTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Impostos.lbl_Cod.Text) & ")"
                Case "frm_Laudo_Analise_Caracteristicas"
                    vSql = "(DS_TABELA = 'TBL_LAUDO_ANALISE_CARACTERISTICAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Laudo_Analise_Caracteristicas.lbl_Cod.Text) & ")"
                Case "frm_Laudo_Analise_Caracteristicas_Quimicas"
                    vSql = "(DS_TABELA = 'TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Laudo_Analise_Caracteristicas_Quimicas.lbl_ID.Text) & ")"
                Case "frm_Lotes"
                    vSql = "(DS_TABELA = 'TBL_LOTES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Lotes.lbl_Cod.Text) & ")"
                Case "frm_Lotes_Notas_Fiscais"
                    vSql = "(DS_TABELA = 'TBL_LOTES_NOTAS_FISCAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Lotes_Notas_Fiscais.lbl_ID.Text) & ")"
                Case "frm_Materiais_Agrotoxicos"
                    ' frm_Materiais_Agrotoxicos is keyed by its ed_CodMaterial control. In the
                    ' same way, frm_Materiais_Informacoes_Tecnicas further down is keyed by
                    ' ed_Material, not by an id label.
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_AGROTOXICOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Agrotoxicos.ed_CodMaterial.Text) & ")"
                Case "frm_Materiais_Agrotoxicos_Cultura"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_AGROTOXICOS_CULTURAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Agrotoxicos_Cultura.lbl_ID.Text) & ")"
                Case "frm_Materiais_Caracteristicas"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_CARACTERISTICAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Caracteristicas.lbl_ID.Text) & ")"
                Case "frm_Materiais_Classificacao"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_CLASSIFICACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Classificacao.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Dados_Adicionais"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_DADOS_ADICIONAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Dados_Adicionais.lbl_Cod.Text) & ")"
                Case "frm_Materiais_Entidades_Especificas"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_ENTIDADES_ESPECIFICAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Entidades_Especificas.lbl_ID.Text) & ")"
                Case "frm_Materiais_Ficha_Tecnica"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_FICHA_TECNICA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Ficha_Tecnica.lbl_ID.Text) & ")"
                Case "frm_Materiais_Formas"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_FORMAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Formas.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Formas_Dispositivo_Peso"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Formas_Dispositivo_Peso.lbl_Cod.Text) & ")"
                Case "frm_Materiais_Fornecedor"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_FORNECEDOR') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Fornecedor.lbl_ID.Text) & ")"
                Case "frm_Materiais_Genericos"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_GENERICO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Genericos.lbl_ID.Text) & ")"
                Case "frm_Materiais_Grupo"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_GRUPO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Grupo.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Informacoes_Tecnicas"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_INFORMACOES_TECNICAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Informacoes_Tecnicas.ed_Material.Text) & ")"
                Case "frm_Materiais_Localizacao_Estoque"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_LOCALIZACAO_ESTOQUE') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Localizacao_Estoque.lbl_Cod.Text) & ")"
                Case "frm_Materiais_Marca"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_MARCA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Marca.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Modelo"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_MODELO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Modelo.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Reducao_Base_Calculo_ICMS"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Reducao_Base_Calculo_ICMS.lbl_Cod.Text) & ")"
                Case "frm_Materiais_SubGrupo"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_SUBGRUPO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_SubGrupo.txt_Codigo.Text) & ")"
                Case "frm_Materiais_SubGrupo_Regras_Venda"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_SubGrupo_Regras_Venda.lbl_ID.Text) & ")"
                Case "frm_Materiais_Tipos"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_TIPOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Tipos.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Tipos_Tipos_Aliquotas_Reducao_ICMS"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Tipos_Tipos_Aliquotas_Reducao_ICMS.lbl_ID.Text) & ")"
                Case "frm_Materiais_Unidade"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_UNIDADE') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Unidade.txt_Codigo.Text) & ")"
                Case "frm_Materiais_Grade_Tributaria"
                    ' This case filters on the CD_GRADE column instead of CD_CHAVE_TABELA. It
                    ' takes its key from frm_Grade_Tributaria_Itens.lbl_ID, the same control the
                    ' frm_Grade_Tributaria_Itens case reads further down.
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_GRADE_TRIBUTARIA') AND (CD_GRADE = " & Valor_Chave(frm_Grade_Tributaria_Itens.lbl_ID.Text) & ")"
                Case "frm_Mensagem"
                    vSql = "(DS_TABELA = 'TBL_MENSAGENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Mensagem.lbl_Cod.Text) & ")"
                Case "frm_NFe_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_NFE_CONFIGURACOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NFe_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_Nfe_Inutilizacao"
                    vSql = "(DS_TABELA = 'TBL_NFE_INUTILIZADAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Nfe_Inutilizacao.lbl_Cod.Text) & ")"
                Case "frm_Outras_Notas"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_EMITIDAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Outras_Notas.lbl_Cod.Text) & ")"
                Case "frm_Outras_Notas_Itens"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_EMITIDAS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Outras_Notas_Itens.lbl_ID.Text) & ")"
                Case "frm_Outras_Notas_Itens_Declaracao_Importacao"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Outras_Notas_Itens_Declaracao_Importacao.lbl_ID.Text) & ")"
                Case "frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao.lbl_ID.Text) & ")"
                Case "frm_Notas_Faturamento"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento.lbl_Cod.Text) & ")"
                Case "frm_Notas_Faturamento_Itens"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento_Itens.lbl_ID.Text) & ")"
                Case "frm_Notas_Faturamento_Itens_Comissao"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento_Itens_Comissao.lbl_ID.Text) & ")"
                Case "frm_Notas_Faturamento_Servicos"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_SERVICOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento_Servicos.lbl_ID.Text) & ")"
                Case "frm_Orcamentos"
                    vSql = "(DS_TABELA = 'TBL_ORCAMENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Orcamentos.lbl_Cod.Text) & ")"
                Case "frm_Orcamentos_Itens"
                    vSql = "(DS_TABELA = 'TBL_ORCAMENTOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Orcamentos_Itens.lbl_ID.Text) & ")"
                Case "frm_Orcamentos_Servicos"
                    vSql = "(DS_TABELA = 'TBL_ORCAMENTOS_SERVICOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Orcamentos_Servicos.lbl_ID.Text) & ")"
                ' For frm_Orcamentos_Balcao, a numeric lbl_ID is used as the key and lbl_Cod is
                ' the fallback. The chosen key is applied to both TBL_ORCAMENTOS and
                ' TBL_ORCAMENTOS_ITENS.
                Case "frm_Orcamentos_Balcao"
                    If IsNumeric(frm_Orcamentos_Balcao.lbl_ID.Text) Then
                        vSql = "(DS_TABELA = 'TBL_ORCAMENTOS' OR DS_TABELA = 'TBL_ORCAMENTOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Orcamentos_Balcao.lbl_ID.Text) & ")"
                    Else
                        vSql = "(DS_TABELA = 'TBL_ORCAMENTOS' OR DS_TABELA = 'TBL_ORCAMENTOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Orcamentos_Balcao.lbl_Cod.Text) & ")"
                    End If
                Case "frm_Ordem_Producao"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_PRODUCAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Producao.lbl_Cod.Text) & ")"
                Case "frm_Ordem_Producao_Consumo"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_PRODUCAO_CONSUMO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Producao_Consumo.lbl_ID.Text) & ")"
                Case "frm_Ordem_Producao_Produto_Produzido"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Producao_Produto_Produzido.lbl_ID.Text) & ")"
                Case "frm_Ordem_Servico"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_SERVICO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Servico.lbl_Cod.Text) & ")"
                Case "frm_Ordem_Servico_Produtos"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_SERVICO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Servico_Produtos.lbl_ID.Text) & ")"
                Case "frm_Ordem_Servico_Servicos"
                    vSql = "(DS_TABELA = 'TBL_ORDEM_SERVICO_SERVICOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Servico_Servicos.lbl_ID.Text) & ")"
                Case "frm_Pre_Venda"
                    vSql = "(DS_TABELA = 'TBL_PDV_PRE_VENDA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pre_Venda.lbl_Cod.Text) & ")"
                Case "frm_Pre_Venda_Itens"
                    vSql = "(DS_TABELA = 'TBL_PDV_PRE_VENDA_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pre_Venda_Itens.lbl_ID.Text) & ")"
                Case "frm_Pedidos"
                    vSql = "(DS_TABELA = 'TBL_PEDIDOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos.lbl_Cod.Text) & ")"
                ' frm_Pedidos_Rapido and frm_Pedidos_Balcao repeat the same two-step key choice
                ' across the TBL_PEDIDOS and TBL_PEDIDOS_ITENS names.
                Case "frm_Pedidos_Rapido"
                    If IsNumeric(frm_Pedidos_Rapido.lbl_ID.Text) Then
                        vSql = "(DS_TABELA = 'TBL_PEDIDOS' OR DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Rapido.lbl_ID.Text) & ")"
                    Else
                        vSql = "(DS_TABELA = 'TBL_PEDIDOS' OR DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Rapido.lbl_Cod.Text) & ")"
                    End If
                Case "frm_Pedidos_Balcao"
                    If IsNumeric(frm_Pedidos_Balcao.lbl_ID.Text) Then
                        vSql = "(DS_TABELA = 'TBL_PEDIDOS' OR DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Balcao.lbl_ID.Text) & ")"
                    Else
                        vSql = "(DS_TABELA = 'TBL_PEDIDOS' OR DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Balcao.lbl_Cod.Text) & ")"
                    End If
                ' Same pattern as the other order screens, except that the fallback key comes from
                ' txt_Codigo instead of lbl_Cod.
                Case "frm_Pedidos_Troca_Item"
                    If IsNumeric(frm_Pedidos_Troca_Item.lbl_ID.Text) Then
                        vSql = "(DS_TABELA = 'TBL_PEDIDOS' OR DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Troca_Item.lbl_ID.Text) & ")"
                    Else
                        vSql = "(DS_TABELA = 'TBL_PEDIDOS' OR DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Troca_Item.txt_Codigo.Text) & ")"
                    End If
                Case "frm_Pedidos_Itens"
                    ' Item-level screens such as frm_Pedidos_Itens search only the item table. The
                    ' combined screens above also include header entries.
                    vSql = "(DS_TABELA = 'TBL_PEDIDOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Itens.lbl_ID.Text) & ")"
                Case "frm_Pedidos_Itens_Comissao"
                    vSql = "(DS_TABELA = 'TBL_PEDIDOS_ITENS_COMISSOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Itens_Comissao.lbl_ID.Text) & ")"
                Case "frm_Pedidos_Itens_Informacoes_Tecnicas"
                    ' Keyed by the ed_Pedido control rather than by the lbl_ID used by the
                    ' neighbouring item screens.
                    vSql = "(DS_TABELA = 'TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Itens_Informacoes_Tecnicas.ed_Pedido.Text) & ")"
                Case "frm_Pedidos_Servicos"
                    vSql = "(DS_TABELA = 'TBL_PEDIDOS_SERVICOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Servicos.lbl_ID.Text) & ")"
                Case "frm_Prazo_Entrega"
                    vSql = "(DS_TABELA = 'TBL_PRAZO_ENTREGA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Prazo_Entrega.lbl_Cod.Text) & ")"
                Case "frm_Pre_Calculo_Importacao"
                    vSql = "(DS_TABELA = 'TBL_PRE_CALCULO_IMPORTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pre_Calculo_Importacao.lbl_Cod.Text) & ")"
                Case "frm_Regiao"
                    vSql = "(DS_TABELA = 'TBL_REGIAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Regiao.lbl_Cod.Text) & ")"
                Case "frm_Requisicao"
                    vSql = "(DS_TABELA = 'TBL_REQUISICAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Requisicao.lbl_Cod.Text) & ")"
                Case "frm_Requisicao_Itens"
                    vSql = "(DS_TABELA = 'TBL_REQUISICAO_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Requisicao_Itens.lbl_ID.Text) & ")"
                Case "frm_Requisicao_Servicos"
                    vSql = "(DS_TABELA = 'TBL_REQUISICAO_SERVICOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Requisicao_Servicos.lbl_ID.Text) & ")"
                Case "frm_Status_Global"
                    vSql = "(DS_TABELA = 'TBL_STATUS_GLOBAL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Status_Global.lbl_Cod.Text) & ")"
                Case "frm_Tabela_Precos"
                    vSql = "(DS_TABELA = 'TBL_TABELA_PRECOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Tabela_Precos.lbl_Cod.Text) & ")"
                Case "frm_Tabela_Precos_Itens"
                    vSql = "(DS_TABELA = 'TBL_TABELA_PRECOS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Tabela_Precos_Itens.lbl_ID.Text) & ")"
                Case "frm_Tipo_Documentos"
                    vSql = "(DS_TABELA = 'TBL_TIPO_DOCUMENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Tipo_Documentos.lbl_Cod.Text) & ")"
                Case "frm_Tipo_Embalagem"
                    vSql = "(DS_TABELA = 'TBL_TIPO_EMBALAGEM') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Tipo_Embalagem.lbl_Cod.Text) & ")"
                Case "frm_Usuarios"
                    vSql = "(DS_TABELA = 'TBL_USUARIOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Usuarios.lbl_Cod.Text) & ")"
                Case "frm_Usuarios_Fluxograma_Faturamento"
                    vSql = "(DS_TABELA = 'TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Usuarios_Fluxograma_Faturamento.lbl_ID.Text) & ")"
                Case "frm_Entidades_Conta_Contabil"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_CONTA_CONTABEIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Conta_Contabil.lbl_ID.Text) & ")"
                Case "frm_NotaFiscal_Entrada_Parcelas"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NotaFiscal_Entrada_Parcelas.lbl_ID.Text) & ")"
                Case "frm_Compras_Ordem_Compra_Parcelas"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_ORDEM_COMPRA_PARCELAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Ordem_Compra_Parcelas.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Projecoes_Parcelas"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_PROJECOES_PARCELAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Projecoes_Parcelas.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Titulos_APagar_Parcelas"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Titulos_APagar_Parcelas.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Titulos_AReceber_Parcelas.lbl_ID.Text) & ")"
                Case "frm_Pedidos_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_CONFIGURACOES_PEDIDOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Pedidos_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    ' The first two characters of lab_Origem pick the log table. Text starting
                    ' with "CR" searches TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS, and "CP" searches
                    ' TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS, both keyed by lbl_ID. Any other
                    ' prefix, such as "XX", sets nothing, so the empty-filter message below is
                    ' shown.
                    Select Case Mid(frm_Financeiro_Baixa_Titulos_Baixa.lab_Origem.Text, 1, 2)
                        Case "CR"
                            vSql = "(DS_TABELA = 'TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Baixa_Titulos_Baixa.lbl_ID.Text) & ")"
                        Case "CP"
                            vSql = "(DS_TABELA = 'TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Baixa_Titulos_Baixa.lbl_ID.Text) & ")"
                    End Select
                Case "frm_Financeiro_Configuracoes"
                    ' There is no key control here. The shared Codigo_Filial is converted to text
                    ' and run through Valor_Chave, so the log follows whichever branch code is
                    ' current. For example, Codigo_Filial 2 gives CD_CHAVE_TABELA = 2.
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CONFIGURACOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(CStr(Codigo_Filial)) & ")"
                Case "frm_Usuarios_Departamentos_Permitidos"
                    vSql = "(DS_TABELA = 'TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Usuarios_Departamentos_Permitidos.lbl_ID.Text) & ")"
                Case "frm_Analise_Credito"
                    vSql = "(DS_TABELA = 'TBL_ANALISE_CREDITO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Analise_Credito.lbl_Cod.Text) & ")"
                Case "frm_Entidades_Condicoes_Especiais"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_CONDICOES_ESPECIAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Condicoes_Especiais.lbl_ID.Text) & ")"
                Case "frm_Entidades_Carteiras_Autorizada"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_CARTEIRA_AUTORIZADAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Carteiras_Autorizada.lbl_ID.Text) & ")"
                Case "frm_Entidades_Forma_Pagamento_Autorizada"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Forma_Pagamento_Autorizada.lbl_ID.Text) & ")"
                Case "frm_Entidades_Funcionario_Salarios"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_FUNCIONARIOS_SALARIOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Funcionario_Salarios.lbl_ID.Text) & ")"
                Case "frm_Funcao"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_FUNCOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Funcao.lbl_Cod.Text) & ")"
                Case "frm_Status_Ordem_Servico"
                    vSql = "(DS_TABELA = 'TBL_STATUS_ORDEM_SERVICO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Status_Ordem_Servico.lbl_Cod.Text) & ")"
                Case "frm_Entidades_Classificacao"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_CLASSIFICACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Entidades_Classificacao.lbl_Cod.Text) & ")"
                Case "frm_PDV_Impressoras"
                    vSql = "(DS_TABELA = 'TBL_PDV_IMPRESSORAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_PDV_Impressoras.lbl_Cod.Text) & ")"
                Case "frm_PDV_ReducaoZ"
                    vSql = "(DS_TABELA = 'TBL_PDV_REDUCAO_Z') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_PDV_ReducaoZ.lbl_Cod.Text) & ")"
                Case "frm_PDV_ReducaoZ_ICMS"
                    vSql = "(DS_TABELA = 'TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_PDV_ReducaoZ_ICMS.lbl_ID.Text) & ")"
                Case "frm_PDV_ReducaoZ_ISSQN"
                    ' DS_TABELA here is the SEL_ name SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN, while the
                    ' ICMS case above uses a TBL_ name. Only entries logged under exactly this
                    ' text are matched.
                    vSql = "(DS_TABELA = 'SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_PDV_ReducaoZ_ISSQN.lbl_ID.Text) & ")"
                Case "frm_Notas_Faturamento_Servicos_Comissao"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento_Servicos_Comissao.lbl_ID.Text) & ")"
                Case "frm_Notas_Faturamento_Exportacao"
                    vSql = "(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_EXPORTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Notas_Faturamento_Exportacao.lbl_ID.Text) & ")"
                Case "frm_Ordem_Servico_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_CONFIGURACOES_ORDEM_SERVICO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Servico_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Cheques_Linhas"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CHEQUES_LINHAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Cheques_Linhas.lbl_Cod.Text) & ")"
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Cheques_Emitidos_Movimentacao.lbl_ID.Text) & ")"
                Case "frm_Financeiro_Cheques_Recebidos_Movimentacao"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Financeiro_Cheques_Recebidos_Movimentacao.lbl_ID.Text) & ")"
                Case "frm_Materiais_CME_Empresa"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_CME_EMPRESA') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_CME_Empresa.lbl_ID.Text) & ")"
                Case "frm_Materiais_Localizacao_Filial"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Localizacao_Filial.lbl_ID.Text) & ")"
                Case "frm_Materiais_Medidas"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_MEDIDAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Medidas.lbl_Cod.Text) & ")"
                Case "frm_Materiais_Promocao"
                    vSql = "(DS_TABELA = 'TBL_MATERIAIS_PROMOCAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Promocao.lbl_ID.Text) & ")"
                Case "frm_Grade_Tributaria_Itens"
                    vSql = "(DS_TABELA = 'TBL_GRADE_TRIBUTARIA_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Grade_Tributaria_Itens.lbl_ID.Text) & ")"
                Case "frm_Requisicao_Contabilizacao"
                    vSql = "(DS_TABELA = 'TBL_REQUISICAO_CONTABILIZACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Requisicao_Contabilizacao.lbl_ID.Text) & ")"
                Case "frm_NotaFiscal_Entrada_Documento_Arrecadacao"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NotaFiscal_Entrada_Documento_Arrecadacao.lbl_ID.Text) & ")"
                Case "frm_Compras_Ordem_Compra_Dados_Internacionais"
                    vSql = "(DS_TABELA = 'TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Ordem_Compra_Dados_Internacionais.lbl_ID.Text) & ")"
                Case "frm_Usuarios_Teclas"
                    ' The key is read from frm_Usuarios.lbl_Cod, not from any control on
                    ' frm_Usuarios_Teclas. The frm_Usuarios default instance must therefore hold
                    ' the user whose key entries are wanted.
                    vSql = "(DS_TABELA = 'TBL_TECLAS_USUARIO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Usuarios.lbl_Cod.Text) & ")"
                Case "frm_Plano_Contas_Configuracao"
                    vSql = "(DS_TABELA = 'TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Plano_Contas_Configuracao.lbl_Cod.Text) & ")"
                Case "frm_Compras_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_CONFIGURACOES_COMPRAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Compras_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_PDV_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_PDV_CONFIGURACOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_PDV_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_Email_Configuracao"
                    vSql = "(DS_TABELA = 'TBL_CONFIGURACOES_EMAIL') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Email_Configuracao.lbl_Cod.Text) & ")"
                Case "frm_NFSe_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_NFSE_CONFIGURACOES') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NFSe_Configuracoes.lbl_Cod.Text) & ")"
                Case "frm_NFSe_WebServices"
                    vSql = "(DS_TABELA = 'TBL_NFSE_WEBSERVICE') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_NFSe_WebServices.lbl_Cod.Text) & ")"
                Case "frm_Tipo_Evento"
                    vSql = "(DS_TABELA = 'TBL_TIPO_EVENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Tipo_Evento.lbl_Cod.Text) & ")"
                Case "frm_Origem_Evento"
                    vSql = "(DS_TABELA = 'TBL_ORIGEM_EVENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Origem_Evento.lbl_Cod.Text) & ")"
                Case "frm_Status_Evento"
                    vSql = "(DS_TABELA = 'TBL_STATUS_EVENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Status_Evento.lbl_Cod.Text) & ")"
                Case "frm_Clientes_Eventos"
                    vSql = "(DS_TABELA = 'TBL_ENTIDADES_EVENTOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Clientes_Eventos.lbl_ID.Text) & ")"
                Case "frmSituacaoTitulos"
                    vSql = "(DS_TABELA = 'TBL_FINANCEIRO_SITUACAO_TITULO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frmSituacaoTitulos.lbl_Cod.Text) & ")"
                Case "frmPraticagemArmador"
                    ' Uses the shared Codigo_Pesquisado set by the caller instead of a control;
                    ' CStr turns it into text so Valor_Chave can validate it. The interpolated
                    ' string builds the same clause shape as the concatenated cases.
                    vSql = $"(DS_TABELA = 'TBL_PRATICAGEM_ARMADOR') AND (CD_CHAVE_TABELA = {Valor_Chave(CStr(Codigo_Pesquisado))})"
                Case "frmEntidadesAutorizacaoDownloadXML"
                    vSql = $"(DS_TABELA = 'TBL_ENTIDADES_AUTORIZA_XML') AND (CD_CHAVE_TABELA = {Valor_Chave(frmEntidadesAutorizacaoDownloadXML.lbl_ID.Text)})"
                Case "frmClientesInscricoesProdutor"
                    ' No key is applied, so every TBL_CLIENTES_INSCRICOES_PRODUTOR entry in the
                    ' current database is listed.
                    vSql = $"(DS_TABELA = 'TBL_CLIENTES_INSCRICOES_PRODUTOR')"
                Case "frmRegistroArmamento"
                    vSql = $"(DS_TABELA = 'TBL_REGISTRO_ARMAMENTO') AND (CD_CHAVE_TABELA = {Valor_Chave(frmRegistroArmamento.txt_Codigo.Text)})"
                Case "frm_Notas_Faturamento_Itens_Numero_Serie"
                    ' Serial-number entries are keyed by the parent item's lbl_ID on
                    ' frm_Notas_Faturamento_Itens. The next case does the same with
                    ' frm_Outras_Notas_Itens.
                    vSql = $"(DS_TABELA = 'TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE') AND (CD_CHAVE_TABELA = {Valor_Chave(frm_Notas_Faturamento_Itens.lbl_ID.Text)})"
                Case "frm_Outras_Notas_Itens_Numero_Serie"
                    vSql = $"(DS_TABELA = 'TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE') AND (CD_CHAVE_TABELA = {Valor_Chave(frm_Outras_Notas_Itens.lbl_ID.Text)})"
                Case "frm_Contratos_Gestao"
                    vSql = $"(DS_TABELA = 'TBL_CONTRATOS_GESTAO') AND (CD_CHAVE_TABELA = {Valor_Chave(frm_Contratos_Gestao.txt_Codigo.Text)})"
                Case "frmServicosContratos"
                    vSql = $"(DS_TABELA = 'TBL_SERVICO_CONTRATO') AND (CD_CHAVE_TABELA = {Valor_Chave(frmServicosContratos.lbl_Cod.Text)})"
                Case "frm_Contratos_Gestao_Valores_Fixos"
                    vSql = "(DS_TABELA = 'TBL_CONTRATOS_GESTAO_VALORES_FIXOS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Contratos_Gestao_Valores_Fixos.lbl_Cod.Text) & ")"
                Case "frm_Contratos_Gestao_Valores_Variaveis"
                    vSql = "(DS_TABELA = 'TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Contratos_Gestao_Valores_Variaveis.lbl_Cod.Text) & ")"
                ' Unlike the order screens, each branch here searches a different single table. A
                ' numeric lbl_ID searches only the transfer item log; otherwise lbl_Cod searches
                ' only the transfer header log.
                Case "frm_Materiais_Almoxarifado_Transferencias"
                    If IsNumeric(frm_Materiais_Almoxarifado_Transferencias.lbl_ID.Text) Then
                        vSql = "(DS_TABELA = 'TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Almoxarifado_Transferencias.lbl_ID.Text) & ")"
                    Else
                        vSql = "(DS_TABELA = 'TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Materiais_Almoxarifado_Transferencias.lbl_Cod.Text) & ")"
                    End If
                Case "frm_Ordem_Producao_Configuracoes"
                    vSql = "(DS_TABELA = 'TBL_CONFIGURACOES_ORDEM_PRODUCAO') AND (CD_CHAVE_TABELA = " & Valor_Chave(frm_Ordem_Producao_Configuracoes.lbl_Cod.Text) & ")"
            End Select
            ' A caller name beginning with "TBL" is treated as the table name itself and replaces
            ' any filter built above. The key comes from Codigo_Pesquisado, and single quotes are
            ' doubled to keep the literal intact. For example, frm_Chamou "TBL_REGIAO" with
            ' Codigo_Pesquisado 15 gives (DS_TABELA = 'TBL_REGIAO') AND (CD_CHAVE_TABELA = 15).
            If frm_Chamou.Substring(0, 3) = "TBL" Then
                vSql = $"(DS_TABELA = '{frm_Chamou.Replace("'", "''")}') AND (CD_CHAVE_TABELA = {Valor_Chave(CStr(Codigo_Pesquisado))})"
            End If

            ' Reached when no Case matched or when the baixa case met an unknown prefix. The user
            ' is told logging is not enabled for this screen, and no query is made.
            If vSql = "" Then
                MsgBox("LOG DE ALTERAÇÕES NÃO HABILITADO PARA ESSE MÓDULO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Restricts the rows to entries recorded for the database the ADODB connection
            ' currently points at, with quotes doubled. The same table and key logged from another
            ' database are excluded.
            vSql = vSql & " AND (DS_DATABASE_LOG = '" & CnBanco.DefaultDatabase.Replace("'", "''") & "')"
            ' For frm_Regiao showing key 3 on database ERP, the statement becomes SELECT * FROM
            ' DBO.SEL_LOG WHERE ((DS_TABELA = 'TBL_REGIAO') AND (CD_CHAVE_TABELA = 3) AND
            ' (DS_DATABASE_LOG = 'ERP')) ORDER BY CD_LOG DESC. The grid therefore opens on the
            ' highest log number.
            vSql_Complemento = "SELECT * FROM DBO.SEL_LOG WHERE (" & vSql & ") ORDER BY CD_LOG DESC"
            ' DoEvents lets the status label paint before the query occupies the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            ' Loading_Inicia and Loading_Fim bracket the query and the binding, and Loading_Fim
            ' runs after both the empty and the populated outcome.
            Call Loading_Inicia(False)
            ' Fills the DataSet under the table name SEL_LOG, which every later lookup in this
            ' method uses. The trailing 1 is passed through as given.
            Call Set_Data_Pesquisa(vSql_Complemento, Ds_Grupo, "SEL_LOG", 1)

            ' If the table is missing or has no rows, a message is shown. The grid and navigator
            ' keep their previous binding, because the new BindingSource is never attached.
            If Ds_Grupo.Tables("SEL_LOG") Is Nothing OrElse Ds_Grupo.Tables("SEL_LOG").Rows.Count = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                ' The navigator and the grid share one BindingSource, so moving through records
                ' with Nav_Bar moves the grid's current row, and the reverse.
                Bs_Grupo.DataSource = Ds_Grupo
                Bs_Grupo.DataMember = Ds_Grupo.Tables("SEL_LOG").TableName
                Nav_Bar.BindingSource = Bs_Grupo

                ' Because Alinha_Header turned AutoGenerateColumns off, only the columns already
                ' defined on the grid appear. They are filled through their DataPropertyName.
                dgv_Pesquisa.DataSource = Bs_Grupo
                dgv_Pesquisa.Focus()

                ' Masks rows whose DS_CAMPO contains SENHA in any letter case. A field named
                ' ds_senha_web upper-cases to DS_SENHA_WEB, matches, and has both its previous and
                ' current values replaced with six asterisks. A DBNull DS_CAMPO becomes empty text
                ' and never matches. The masking is applied to the bound cells after binding, not
                ' in the query.
                For vLinha As Integer = 0 To dgv_Pesquisa.RowCount - 1
                    If dgv_Pesquisa.Rows(vLinha).Cells("DS_CAMPO").Value.ToString.ToUpper.IndexOf("SENHA") >= 0 Then
                        dgv_Pesquisa.Rows(vLinha).Cells("DS_DADOS_ANTERIORES").Value = "******"
                        dgv_Pesquisa.Rows(vLinha).Cells("DS_DADOS_ATUAIS").Value = "******"
                    End If
                Next

            End If
            ' Closes the loading indicator started before the query, whichever branch ran above.
            Call Loading_Fim(False)

            ' Clears the SQL strings and restores the status to Pronto; only the path that reaches
            ' the query gets here.
            vSql = String.Empty
            vSql_Complemento = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Exits at once when the grid has no rows. Otherwise it sets the selecting status and closes
    ''' the form, which runs FormClosed.
    ''' </summary>
    Private Sub Multi_Selecao()
        Dim vCodigo As String
        Dim vSql As String

        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case ""
            End Select

            Me.Close()
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs from Load, before the first search binds data, so the CD_CHAVE_TABELA column must
    ''' already be defined on the grid. Turning AutoGenerateColumns off here stops the later binding
    ''' from adding a column for every field of SEL_LOG.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_CHAVE_TABELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the shared caller names so the next opening of this form starts without the previous
    ''' caller. Shown and Pesquisar fall back to frm_Nome only when frm_Chamou is empty.
    ''' </summary>
    Private Sub frm_PesqLog_Alteracoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The search fires on the shared Cd_Pesquisar key code, and only when Shift is not held;
    ''' e.Shift is Boolean, so comparing it with 0 tests for False. The search button reaches this
    ''' same path through SendKeys.
    ''' </summary>
    Private Sub frm_PesqLog_Alteracoes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then e.Handled = False : Call Pesquisar()
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqLog_Alteracoes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter (13) is marked handled so it has no effect on this form. Escape (27) closes
            ' the form, which runs FormClosed and clears the caller names.
            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True
                Case 27 : Me.Close()
            End Select
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Load only prepares the grid's columns. The search waits for Shown so that the form is
    ''' already visible while the query runs.
    ''' </summary>
    Private Sub frm_PesqLog_Alteracoes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Alinha_Header()
    End Sub
    ''' <summary>
    ''' Images and tooltips are set and saved form settings applied first; then the caller fallback
    ''' is resolved, and only then does Pesquisar run. This happens once per showing of the form.
    ''' </summary>
    Private Sub frm_PesqLog_Alteracoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Call Pesquisar()
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Rather than calling Pesquisar directly, the click sends the configured search key,
            ' so the button and the shortcut share the KeyDown path. Busca_Descricao_Tecla
            ' supplies the key's name for SendKeys braces; a returned name F5, for example, would
            ' send {F5}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing here also goes through FormClosed, which clears frm_Nome and frm_Chamou.
            Me.Close()
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes this form with TBL_LOG and SEL_LOG to Informacao_Tabelas; SEL_LOG is the
            ' source Pesquisar queries.
            Call Informacao_Tabelas(Me, "TBL_LOG", "SEL_LOG")
        Catch vException As Exception
            Call Trata_Erros(vException.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
    End Sub
End Class
