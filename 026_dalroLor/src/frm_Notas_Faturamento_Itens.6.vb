' These are helper procedures for the invoice item screen. They search for an item and can open a
' new-record entry, copy a material's average cost onto the current item, and delete an item and
' then recompute the note's retention total. They also read an item's serial numbers, check
' whether a material needs weapon or serial-number control, and generate the item's commission
' rows. They all share the form's text boxes (launch, item, product, client, vendor), the global
' Variaveis values, and the repositories and the CnBanco connection. The commission routine runs
' in a fixed order: it normalizes the codes, exits if commission rows already exist, tries a
' client/vendor split, and falls back to rows copied from the vendor's commission table.
Imports System.Globalization
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Object"

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Codigo_Pesquisado is set from the item box before Localizar runs, and the flag is read only
    ''' after it returns. Any change Localizar makes to either value is therefore seen by this
    ''' check.
    ''' </summary>
    Private Sub ValidarInserirNovoRegistro()
        Variaveis.Codigo_Pesquisado = ed_Item.Text
        Localizar()
        If xAbrirTelaParaInserirNovoRegistro = True Then
            Novo(1)
        End If
    End Sub

    ''' <summary>
    ''' Reads the material's average cost for the current company and branch, then writes that value
    ''' onto the product's line in the current launch. There is no Try here, so a failure in either
    ''' repository call reaches the caller.
    ''' </summary>
    Private Sub AlterarCustoMedioItem()
        Dim custoMedio As Decimal = _materialRepositorio.BuscarCustoMedioMaterial(txt_Produto.Text, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        _materialRepositorio.AlterarCustoMedioItemLancamento(ed_Lancamento.Text, txt_Produto.Text, custoMedio)
    End Sub


    ''' <summary>
    ''' The retention total is recomputed only when the removal call returns normally. An exception
    ''' skips it, goes to Trata_Erros with this method's name, and is not rethrown.
    ''' </summary>
    Private Sub ExcluirItem(codigoLancamento As String, codigoItem As String, codigoProduto As String)
        Try
            _faturamentoRepositorio.RemoverNotaFaturamentoItem(codigoLancamento, codigoItem, codigoProduto)
            AtualizarTotalRetencaoNota()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' If the repository call throws, the list variable is never assigned and Nothing is returned.
    ''' Callers must handle Nothing as well as an empty list.
    ''' </summary>
    Private Function RetornarInseriuNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of Entities.Faturamento.Nota_Fiscal.NotaFiscalItensNumeroSerie)
        Dim listaInseriuNumeroSerie As List(Of Entities.Faturamento.Nota_Fiscal.NotaFiscalItensNumeroSerie)

        Try
            listaInseriuNumeroSerie = _faturamentoRepositorio.ObterNotaFiscalItensNumeroSerie(codigoLancamento, codigoMaterial, codigoItem)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

        Return listaInseriuNumeroSerie
    End Function

    ''' <summary>
    ''' Returns True when the material's ControleArmamento is Arma or when UsarControleNumeroSerie
    ''' is set. An empty or Nothing code returns False without querying, and any exception also
    ''' leaves the default False.
    ''' </summary>
    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Dim produtoControleArmamento As Boolean

        Try
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return False
            End If

            ' If the material comes back as Nothing, reading its members below throws, and the
            ' catch leaves the result False.
            Dim material = _materialRepositorio.BuscarMaterial(codigoMaterial)

            ' FirstOrDefault() returns Nothing when the launch has no item rows.
            Dim notaFiscalItens As Tabelas.NotaFiscalItens = _bancoContexto.BuscarTodosRegistros(Of Tabelas.NotaFiscalItens)().
                                                                            Where(Function(x) x.CodigoLancamento = ed_Lancamento.Text).
                                                                            FirstOrDefault()
            produtoControleArmamento = material.ControleArmamento = Entities.Materiais.TipoControleArmamento.Arma OrElse material.UsarControleNumeroSerie
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

        Return produtoControleArmamento
    End Function

    ''' <summary>
    ''' Nothing is treated as empty, and the text is trimmed and parsed as an invariant-culture Long
    ''' that allows a leading sign. For example " 0042 " becomes "42" and "-7" stays "-7". Empty or
    ''' non-digit text throws FormatException, and values beyond Long range throw OverflowException.
    ''' </summary>
    Private Function CodigoNumerico(texto As String) As String
        Return Long.Parse(If(texto, String.Empty).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes commission rows for the current launch item into
    ''' TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES and opens the commission detail form when it wrote
    ''' any.
    ''' </summary>
    Private Sub Comissao_Vendedor_Agrupado()
        Dim qtd_Registro As Long

        Try
            ' All five codes are normalized before any query runs. One blank or non-numeric box
            ' sends control to the catch before anything is written.
            Dim codigoLancamento As String = CodigoNumerico(ed_Lancamento.Text)
            Dim codigoItem As String = CodigoNumerico(ed_Item.Text)
            Dim codigoProduto As String = CodigoNumerico(txt_Produto.Text)
            Dim codigoCliente As String = CodigoNumerico(ed_Cliente.Text)
            Dim codigoVendedor As String = CodigoNumerico(txt_Vendedor.Text)

            ' An item that already has commission rows is left untouched, so calling this again
            ' does not duplicate them.
            If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "CD_LANCAMENTO = " & codigoLancamento & " AND CD_ITEM_VENDA = " & _
                           codigoItem) > 0 Then
                Exit Sub
            End If

            qtd_Registro = 0

            Dim cod_Subgrupo As String
            Dim cod_Vendedor_Cliente As String
            ' The product's subgroup is used later to pick subgroup-specific commission entries.
            cod_Subgrupo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & codigoProduto)

            Dim rst_Itens As New Recordset
            Dim rst_Itens_02 As New Recordset
            Dim Lista_Itens_02 As String = ""

            ' Each status update is followed by DoEvents so the label repaints while the blocking
            ' queries run.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Cliente."
            System.Windows.Forms.Application.DoEvents()

            cod_Vendedor_Cliente = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoCliente)

            ' This is a string comparison against the raw box text, so for example "5" and "05"
            ' count as different vendors.
            If cod_Vendedor_Cliente <> txt_Vendedor.Text Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Divide Comissão."
                System.Windows.Forms.Application.DoEvents()

                ' The split between the client's vendor and the item's vendor happens only when
                ' the company has X_DIVIDE_COMISSAO_VENDEDOR set.
                If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_DIVIDE_COMISSAO_VENDEDOR", "TBL_EMPRESAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                    System.Windows.Forms.Application.DoEvents()

                    ' The client's vendor gets CD_ITEM 1 only when its code is numeric, and
                    ' qtd_Registro records that this row was written.
                    If IsNumeric(cod_Vendedor_Cliente) = True Then

                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " & _
                                        "(    CD_LANCAMENTO,                 CD_ITEM_VENDA,      CD_ITEM,    CD_VENDEDOR,                 CD_USUARIO,            CD_USUARIOAT)" & _
                                        "VALUES                                                (" & codigoLancamento & _
                                              ", " & codigoItem & ", 1,      " & cod_Vendedor_Cliente & _
                                              "," & Variaveis.Codigo_Usuario & "," & _
                                              Variaveis.Codigo_Usuario & ")")
                        qtd_Registro = 1

                    End If

                    ' The item's vendor gets CD_ITEM qtd_Registro + 1, which is 2 after a
                    ' client-vendor row and otherwise 1. Neither split insert supplies
                    ' PR_COMISSAO.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " & _
                                    "(    CD_LANCAMENTO,                 CD_ITEM_VENDA,           CD_ITEM,                      CD_VENDEDOR,                 CD_USUARIO,            CD_USUARIOAT)" & _
                                    "VALUES                                                (" & codigoLancamento & _
                                           ", " & codigoItem & ", " & qtd_Registro + 1 & ", " & codigoVendedor & _
                                           "," & Variaveis.Codigo_Usuario & "," & _
                                           Variaveis.Codigo_Usuario & ")")

                    ' After the split, the detail form opens and the method exits, skipping the
                    ' table-driven path below.
                    Call Procedures.Centra_Detalhamento(frm_Notas_Faturamento_Itens_Comissao, 0)

                    frm_Principal.st_Status.Text = "Pronto."

                    Exit Sub

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedores do Cliente por SubGrupo."
            System.Windows.Forms.Application.DoEvents()

            Dim Tem_Subgrupo As String
            ' Counts this vendor's commission entries that are tied to a subgroup. The result
            ' decides below whether the fallback to all entries is allowed.
            Tem_Subgrupo = Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & codigoVendedor & " AND CD_SUBGRUPO > 0")

            If IsNumeric(Tem_Subgrupo) = False Then
                Tem_Subgrupo = 0
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedores do Cliente."
            System.Windows.Forms.Application.DoEvents()

            ' The table-driven path runs only when the vendor has at least one commission entry.
            If Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & codigoVendedor) > 0 Then

                With rst_Itens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    st_Status.Text = "Aguarde... Buscando Vendedores por SubGrupo"
                    System.Windows.Forms.Application.DoEvents()

                    ' State 1 is adStateOpen, so the recordset is closed before it is reused for a
                    ' new query.
                    If .State = 1 Then .Close()

                    ' The first attempt uses only entries for the product's subgroup.
                    Lista_Itens_02 = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES " & _
                                     "WHERE CD_VENDEDOR = " & codigoVendedor & " AND " & _
                                     "CD_SUBGRUPO = " & cod_Subgrupo

                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Itens, Lista_Itens_02)

                    Lista_Itens_02 = ""

                    ' One row is written per matching entry, with CD_ITEM numbered 1, 2, 3 and so
                    ' on. PR_COMISSAO goes through CDbl, and any comma is replaced with a dot so
                    ' the SQL literal parses, e.g. 2,5 becomes 2.5.
                    If .RecordCount > 0 Then

                        qtd_Registro = 1

                        st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                        System.Windows.Forms.Application.DoEvents()

                        Do While .EOF = False
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " & _
                                            "(    CD_LANCAMENTO,                 CD_ITEM_VENDA,          CD_ITEM,                   CD_VENDEDOR,                        CD_USUARIO,            CD_USUARIOAT,           PR_COMISSAO)" & _
                                            "VALUES                                                (" & codigoLancamento & _
                                                   ", " & codigoItem & "," & qtd_Registro & ", " & .Fields("CD_ENTIDADE").Value & _
                                                   "," & Variaveis.Codigo_Usuario & "," & _
                                                   Variaveis.Codigo_Usuario & ", " & _
                                                   Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ")")
                            qtd_Registro = qtd_Registro + 1
                            .MoveNext()
                        Loop

                    Else

                        ' All of the vendor's entries are used only if the vendor has no
                        ' subgroup-specific entries at all. A vendor with subgroup entries, none
                        ' matching this product's subgroup, gets no rows.
                        If Tem_Subgrupo <= 0 Then

                            st_Status.Text = "Aguarde... Buscando Vendedores"
                            System.Windows.Forms.Application.DoEvents()

                            If .State = 1 Then .Close()

                            Lista_Itens_02 = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES " & _
                                             "WHERE CD_VENDEDOR = " & codigoVendedor

                            Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Itens, _
                                                            Lista_Itens_02)

                            Lista_Itens_02 = ""

                            If .RecordCount > 0 Then

                                qtd_Registro = 1

                                st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                                System.Windows.Forms.Application.DoEvents()

                                Do While .EOF = False
                                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " & _
                                                    "(    CD_LANCAMENTO,                 CD_ITEM_VENDA,          CD_ITEM,                   CD_VENDEDOR,                        CD_USUARIO,            CD_USUARIOAT,           PR_COMISSAO)" & _
                                                    "VALUES                                                (" & codigoLancamento & _
                                                           ", " & codigoItem & "," & qtd_Registro & ", " & .Fields("CD_ENTIDADE").Value & _
                                                           "," & Variaveis.Codigo_Usuario & "," & _
                                                           Variaveis.Codigo_Usuario & ", " & _
                                                           Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ")")
                                    qtd_Registro = qtd_Registro + 1
                                    .MoveNext()
                                Loop

                            End If

                        End If
                    End If

                    ' The recordset is closed here whichever branch ran.
                    .Close()
                End With

                rst_Itens = Nothing
                rst_Itens_02 = Nothing

                ' qtd_Registro stays 0 when nothing was written, so the detail form opens only
                ' when at least one row was inserted.
                If qtd_Registro > 0 Then
                    Call Procedures.Centra_Detalhamento(frm_Notas_Faturamento_Itens_Comissao, 0)
                End If

            End If

            ' This resets the form's own status label, while the split path resets frm_Principal's
            ' label.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error is reported, not rethrown. No transaction is opened here, so rows already
            ' inserted by earlier Execute calls stay in place.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

End Class
