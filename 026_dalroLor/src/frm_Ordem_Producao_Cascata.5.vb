' Checks stock availability for the components of the current production order and then drives
' cascade order generation for them. Both validators walk technical sheets recursively through
' BuscarMateriasFichaTecnica and compare BuscarQuantidadeDisponivel results with required
' quantities. They share results through the retornoValidacao field rather than through return
' values. GerarOrdensCasacata first runs VerificarRedundancias on every produced material and only
' then calls GeraOP, which hands each material and its requested quantity to GeraOPFilhos.
' Progress and status feedback rely on Application.DoEvents, because all of this work runs
' synchronously on the UI thread.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.ViewModels


Partial Public Class frm_Ordem_Producao_Cascata
    Inherits Form



    ''' <summary>
    ''' Returns False as soon as geraFilho reports a shortage for any sub-sheet. It returns True
    ''' when OrdemProducao is Nothing or when no shortage is found. This method makes no stock
    ''' comparison itself, so shortages are detected only among children of components that have
    ''' their own technical sheet.
    ''' </summary>
    Private Function ValidarQuantidades() As Boolean

        Dim filhos As Object


        If OrdemProducao IsNot Nothing Then


            frm_Principal.st_Status.Text = "Aguarde... Validando quantidades de estoque."
            Application.DoEvents()

            Dim resgatarFichasMaterias As Object = _ordemProducaoServico.BuscarMaterialProduzido(OrdemProducao.Codigo)

            Dim listaMaterialConsumoOrdemProducao As New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            Dim listaMaterialConsumoFichaTecnica As New List(Of MateriaisFichaTecnica)

            ' The flag must start at True, because geraFilho returns the flag immediately once it
            ' is False. A False value left over from an earlier run would fail every check.
            retornoValidacao = True

            For Each item In resgatarFichasMaterias

                quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(item.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                listaMaterialConsumoOrdemProducao = _ordemProducaoServico.BuscarOrdemProducaoConsumo(item.CodigoItem, OrdemProducao.Codigo)

                ' Materials with consumption rows recorded for this order are checked through
                ' those rows. Otherwise the material's own technical sheet is walked instead.
                If listaMaterialConsumoOrdemProducao.Count > 0 Then
                    For Each itemProducaoConsumo In listaMaterialConsumoOrdemProducao

                        quantidadeEstoque = ""
                        quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(itemProducaoConsumo.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                        Dim listaMateriaisFichaTecnica As New List(Of MateriaisFichaTecnica)

                        listaMateriaisFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(itemProducaoConsumo.CodigoMaterial)
                        If listaMateriaisFichaTecnica.Count > 0 Then

                            filhos = geraFilho(itemProducaoConsumo.CodigoMaterial)

                            ' filhos holds the untyped (Object) result of geraFilho, so this is a
                            ' late-bound comparison with False.
                            If filhos = False Then

                                Return False

                            End If

                        End If

                    Next

                Else
                    listaMaterialConsumoFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(item.CodigoMaterial)

                    If listaMaterialConsumoFichaTecnica.Count > 0 Then
                        For Each itemrow In listaMaterialConsumoFichaTecnica

                            quantidadeEstoque = ""
                            quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(itemrow.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                            Dim listaMateriaisFichaTecnica As New List(Of MateriaisFichaTecnica)

                            listaMateriaisFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(itemrow.CodigoMaterial)
                            If listaMateriaisFichaTecnica.Count > 0 Then

                                filhos = geraFilho(itemrow.CodigoMaterial)

                                If filhos = False Then

                                    Return False

                                End If

                            End If

                        Next

                    End If


                End If


            Next

        End If
        ' This point is also reached when OrdemProducao is Nothing, so the method then reports
        ' success.
        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()

        Return True

    End Function

    ''' <summary>
    ''' Walks the sheet of codigoSuperior depth-first and clears retornoValidacao on any shortage.
    ''' The return value is just that shared flag, typed as Object because no return type is
    ''' declared.
    ''' </summary>
    Private Function geraFilho(ByVal codigoSuperior As Integer)

        ' Once a shortage is recorded, deeper calls stop here at once. The loop of the caller
        ' still visits its remaining rows.
        If retornoValidacao = False Then
            Return retornoValidacao
        End If

        Dim filhoMaterialConsumo As New List(Of MateriaisFichaTecnica)

        filhoMaterialConsumo = _ordemProducaoServico.BuscarMateriasFichaTecnica(codigoSuperior)

        If filhoMaterialConsumo.Count > 0 Then
            For Each itemrow In filhoMaterialConsumo
                quantidadeEstoque = ""
                quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(itemrow.CodigoMaterialFichaTecnica, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                ' The requirement is the per-unit NumeroQuantidade only, with no multiplication by
                ' an order quantity. For example, NumeroQuantidade 3 against stock 2 clears the
                ' flag.
                If quantidadeEstoque < itemrow.NumeroQuantidade Then
                    retornoValidacao = False

                End If

                Dim listaMateriaisFichaTecnica As New List(Of MateriaisFichaTecnica)
                listaMateriaisFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(itemrow.CodigoMaterialFichaTecnica)

                If listaMateriaisFichaTecnica.Count > 0 Then
                    ' The result of this call is ignored. Any shortage below reaches the caller
                    ' only through retornoValidacao.
                    Call geraFilho(itemrow.CodigoMaterialFichaTecnica)
                End If

            Next
            Return retornoValidacao
        End If

        Return retornoValidacao

    End Function

    ''' <summary>
    ''' Aborts with a message if any produced material is reported redundant. Otherwise it generates
    ''' the orders, reports the outcome from contaOrdensGeradas and disposes the form.
    ''' </summary>
    Private Sub GerarOrdensCasacata()

        If OrdemProducao IsNot Nothing Then

            Try

                frm_Principal.st_Status.Text = "Aguarde... Gerand Ordens em cascata."
                Application.DoEvents()

                Dim resgatarFichasMaterias As Object = _ordemProducaoServico.BuscarMaterialProduzido(OrdemProducao.Codigo)

                ' Reset before generation so that the success check below reflects only this run.
                contaOrdensGeradas = 0

                ' Disabling the form keeps the user from acting on it while the DoEvents calls
                ' pump messages during the long operation.
                Me.Enabled = False
                lblProgresso.Visible = True
                ProgressBar1.Visible = True
                Application.DoEvents()

                ' Every material passes the redundancy check before GeraOP runs, so a single
                ' redundant entry means no order is generated at all.
                For Each item In resgatarFichasMaterias

                    If VerificarRedundancias(item.codigoMaterial) = False Then

                        MessageBox.Show("Existem itens relacionados à fichas técnicas tornando o processo redundante." & vbNewLine & "Ficha Técnica: " & FichaTecnicaRedundante & vbNewLine & "Item :" & ItemRedundante,
                                        "Cancelando operação!!",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                        lblProgresso.Visible = False
                        ProgressBar1.Visible = False
                        Me.Enabled = True
                        Exit Sub
                    End If

                Next

                ' GeraOP catches its own exceptions and shows them in a message box. Errors there
                ' do not reach the handler below, and execution continues to the result message.
                Call GeraOP()

                lblProgresso.Visible = False
                ProgressBar1.Visible = False
                Me.Enabled = True
                Application.DoEvents()

                If contaOrdensGeradas > 0 Then

                    MessageBox.Show("Produção realizada com sucesso!",
                                    "Geração de Ordens em Cascata",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)

                Else
                    MessageBox.Show("Nenhuma Ordem gerada!",
                                    "Geração de Ordens em Cascata",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                End If

                frm_Principal.st_Status.Text = "Pronto."
                ' After Dispose the form's controls must not be used, which is why the handler
                ' below checks IsDisposed.
                Me.Dispose()
                Application.DoEvents()
            Catch ex As Exception
                Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                If Not Me.IsDisposed Then
                    lblProgresso.Visible = False
                    ProgressBar1.Visible = False
                    Me.Enabled = True
                End If

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Checks one item for a given quantity. VerificarQuantidadeFilho is called when the item has
    ''' consumption rows for this order, or failing that when it has its own technical sheet. It
    ''' returns True when neither list has entries or when OrdemProducao is Nothing.
    ''' </summary>
    Private Function ValidarQuantidadeItem(ByVal codigoItem As Integer, ByVal quantidade As Decimal) As Boolean

        If OrdemProducao IsNot Nothing Then


            frm_Principal.st_Status.Text = "Aguarde... Validando quantidades de estoque."
            Application.DoEvents()

            Dim listaMaterialConsumoOrdemProducao As New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            Dim listaMaterialConsumoFichaTecnica As New List(Of MateriaisFichaTecnica)

            listaMaterialConsumoOrdemProducao = _ordemProducaoServico.BuscarOrdemProducaoConsumo(codigoItem, OrdemProducao.Codigo)

            If listaMaterialConsumoOrdemProducao.Count > 0 Then

                Dim filho
                filho = VerificarQuantidadeFilho(codigoItem, quantidade)

                If filho = False Then

                    Return False

                End If

            Else
                listaMaterialConsumoFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(codigoItem)

                If listaMaterialConsumoFichaTecnica.Count > 0 Then

                    Dim filho
                    filho = VerificarQuantidadeFilho(codigoItem, quantidade)

                    If filho = False Then

                        Return False

                    End If

                End If

            End If


        End If

        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()

        Return True

    End Function

    ''' <summary>
    ''' Unlike geraFilho, this walk scales each requirement by quantidadeProduzida. The same
    ''' top-level quantity is passed unchanged to every depth.
    ''' </summary>
    Private Function VerificarQuantidadeFilho(ByVal codigoSuperior As Integer, ByVal quantidadeProduzida As Decimal)

        ' Sets the shared flag back to True on every call; a recursive call's caller keeps a shortage
        ' it found before.
        retornoValidacao = True
        Dim filhoMaterialConsumo As New List(Of MateriaisFichaTecnica)

        filhoMaterialConsumo = _ordemProducaoServico.BuscarMateriasFichaTecnica(codigoSuperior)

        If filhoMaterialConsumo.Count > 0 Then
            For Each itemrow In filhoMaterialConsumo
                quantidadeEstoque = ""

                Dim listaMateriaisFichaTecnica As New List(Of MateriaisFichaTecnica)
                listaMateriaisFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(itemrow.CodigoMaterialFichaTecnica)

                If listaMateriaisFichaTecnica.Count > 0 Then
                    ' The recursive call resets the flag to True on entry, so a shortage found
                    ' earlier at this level is saved here and restored afterwards.
                    Dim retornoAnterior As Boolean = retornoValidacao
                    VerificarQuantidadeFilho(itemrow.CodigoMaterialFichaTecnica, quantidadeProduzida)
                    If retornoAnterior = False Then retornoValidacao = False
                End If

                ' This level's own stock check runs after the recursion. That way a reset made by
                ' the child call cannot erase a shortage found for this component.
                quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(itemrow.CodigoMaterialFichaTecnica, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                ' For example, NumeroQuantidade 0.5 with quantidadeProduzida 10 needs 5 units. A
                ' stock of 4 clears the flag.
                If quantidadeEstoque < (itemrow.NumeroQuantidade * quantidadeProduzida) Then

                    retornoValidacao = False

                End If

            Next
            Return retornoValidacao

        End If


        Return retornoValidacao

    End Function

    ''' <summary>
    ''' For each produced material that has consumption rows for the order, or otherwise a technical
    ''' sheet, GeraOPFilhos is called with the material code and QuantidadeSolicitada. Materials
    ''' with neither are skipped.
    ''' </summary>
    Private Sub GeraOP()

        Try

            Dim resgatarFichasMaterias As Object = _ordemProducaoServico.BuscarMaterialProduzido(OrdemProducao.Codigo)

            Dim listaMaterialConsumoOrdemProducao As New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            Dim listaMaterialConsumoFichaTecnica As New List(Of MateriaisFichaTecnica)

            ProgressBar1.Minimum = 0
            ' contaPrevisaoOrdens is read here to size the bar. PerformStep never moves Value past
            ' Maximum.
            ProgressBar1.Maximum = (contaPrevisaoOrdens + 1)
            ProgressBar1.Value = 0

            For Each item In resgatarFichasMaterias

                ' The bar advances once per produced material, before that material is processed.
                ProgressBar1.PerformStep()
                Application.DoEvents()


                listaMaterialConsumoOrdemProducao = _ordemProducaoServico.BuscarOrdemProducaoConsumo(item.CodigoItem, OrdemProducao.Codigo)

                If listaMaterialConsumoOrdemProducao.Count > 0 Then

                    quantidadeEstoque = ""
                    quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(item.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                    GeraOPFilhos(item.CodigoMaterial, item.QuantidadeSolicitada)

                Else
                    listaMaterialConsumoFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(item.CodigoMaterial)

                    If listaMaterialConsumoFichaTecnica.Count > 0 Then

                        quantidadeEstoque = ""
                        quantidadeEstoque = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(item.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                        GeraOPFilhos(item.CodigoMaterial, item.QuantidadeSolicitada)
                        Application.DoEvents()

                    End If
                End If
            Next

        Catch ex As Exception

            ' The exception is shown and swallowed, so the caller goes on to restore the UI and
            ' report using whatever count was reached.
            MessageBox.Show(ex.Message.ToString())
        End Try

    End Sub

End Class
