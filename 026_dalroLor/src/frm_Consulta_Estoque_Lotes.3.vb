' Hands the stock lot picked in the dgv_Estoque grid back to whichever form opened this lookup,
' then closes the lookup. The opener is named by the text in frm_Chamou_Local, and Selecionar
' writes the current row's CD_LOTE, DS_LOTE and, for some openers, safra, espécie, peneira and
' certificado values straight into that form's controls. Two openers receive the details through
' their PreencherObservacaoLote method; others get them appended as text to an observation box.
' After the hand-off, Gera_Fracionamento runs when Cod_Fracionado is numeric, and only then does
' the form close.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Framework.Controles
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices.WindowsRuntime

Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the grid's current row into the opener's controls, optionally runs the split step,
    ''' then closes this form. A failure anywhere goes to Trata_Erros and the form stays open,
    ''' because Me.Close comes after every step inside the Try.
    ''' </summary>
    Private Sub Selecionar()

        Try
            ' An empty grid has no CurrentRow to read, so the method stops here before any opener
            ' is touched, and the form stays open.
            If dgv_Estoque.RowCount <= 0 Then Exit Sub
            ' Without an opener name there is nowhere to send the lot. The value is trimmed before
            ' the test, so a name of only spaces stops here as well, and the split step and Close
            ' are skipped too.
            If Trim(frm_Chamou_Local) = "" Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."
            ' DoEvents lets the main form repaint the status text before the copying below runs on
            ' the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' The match is on the exact form-name string. A name with no Case below sets no
            ' fields, but the split check and Close still run.
            Select Case frm_Chamou_Local

                Case "frm_Notas_Faturamento_Itens"

                    ' The opener's previous lot goes to PesquisaLoteAnterior before txt_Lote is
                    ' overwritten on the next line, so this call must stay first. A blank box
                    ' passes 0 instead of the text.
                    frm_Notas_Faturamento_Itens.PesquisaLoteAnterior(IIf(String.IsNullOrWhiteSpace(frm_Notas_Faturamento_Itens.txt_Lote.Text), 0, frm_Notas_Faturamento_Itens.txt_Lote.Text))
                    ' CD_LOTE becomes the lot code in the text box, and DS_LOTE goes to the label
                    ' as a formatted string, so DBNull shows as empty text there.
                    frm_Notas_Faturamento_Itens.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Notas_Faturamento_Itens.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    ' IsDBNull is tested before IsNullOrWhiteSpace, and AndAlso skips the second
                    ' test for DBNull, so a null cell never reaches the string conversion. A null,
                    ' empty or blank cell yields String.Empty, and any other cell yields its text.
                    Dim Lote As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}", String.Empty)
                    Dim Safra As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value), $"{dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value}", String.Empty)
                    Dim DescricaoSafra As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value}", String.Empty)
                    Dim Especie As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value}", String.Empty)
                    Dim Peneira As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value}", String.Empty)
                    Dim Certificado As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value}", String.Empty)
                    ' All six values are passed even when empty. How they are laid out in the
                    ' observation is left to the opener's PreencherObservacaoLote.
                    frm_Notas_Faturamento_Itens.PreencherObservacaoLote(Lote, Safra, DescricaoSafra, Especie, Peneira, Certificado)

                    ' Provider_Erro is called on the opener's txt_Lote with an empty message and
                    ' the icon placed at the middle left.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Itens.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' SendKeys sends a Tab keystroke to whatever window is active, which moves
                    ' focus on from the lot field.
                    SendKeys.Send("{TAB}")

                Case "frm_Notas_Faturamento_Simplificado"

                    frm_Notas_Faturamento_Simplificado.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    ' The text is appended to the existing observation with no separator in front
                    ' of "Lote: ". For example, OBS "Frete" and DS_LOTE "L7" give "FreteLote: L7".
                    frm_Notas_Faturamento_Simplificado.txt_OBS.Text = frm_Notas_Faturamento_Simplificado.txt_OBS.Text & "Lote: " & dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value
                    ' Each optional part is added only when its cell is not DBNull, and each
                    ' starts with a space. Continuing the example, CD_SAFRA 22, a DBNull DS_SAFRA
                    ' and DS_ESPECIE "Soja" give "FreteLote: L7 Safra: 22 Espécie: Soja". An empty
                    ' string, unlike DBNull, still adds its label.
                    frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value), "", " Safra: " & dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value)
                    frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value), "", " " & dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value)
                    frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value), "", " Espécie: " & dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value)
                    frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value), "", " Peneira: " & dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value)
                    frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value), "", " Certificado: " & dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value)

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Simplificado.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Outras_Notas_Itens"

                    ' This opener gets both the label and the appended observation text, built the
                    ' same way as in the simplified invoice case above.
                    frm_Outras_Notas_Itens.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Outras_Notas_Itens.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"
                    frm_Outras_Notas_Itens.txt_OBS.Text = frm_Outras_Notas_Itens.txt_OBS.Text & "Lote: " & dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value
                    frm_Outras_Notas_Itens.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value), "", " Safra: " & dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value)
                    frm_Outras_Notas_Itens.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value), "", " " & dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value)
                    frm_Outras_Notas_Itens.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value), "", " Espécie: " & dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value)
                    frm_Outras_Notas_Itens.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value), "", " Peneira: " & dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value)
                    frm_Outras_Notas_Itens.txt_OBS.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value), "", " Certificado: " & dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value)

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Itens.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Pedidos_Itens"

                    ' Same sequence as the invoice-items case: the old lot, or 0 when the box is
                    ' blank, is reported before the new code replaces it.
                    frm_Pedidos_Itens.PesquisaLoteAnterior(IIf(String.IsNullOrWhiteSpace(frm_Pedidos_Itens.txt_Lote.Text), 0, frm_Pedidos_Itens.txt_Lote.Text))
                    frm_Pedidos_Itens.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Pedidos_Itens.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    ' These locals are scoped to this Case block, so they do not clash with the
                    ' same names in the invoice-items case.
                    Dim Lote As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}", String.Empty)
                    Dim Safra As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value), $"{dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value}", String.Empty)
                    Dim DescricaoSafra As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value}", String.Empty)
                    Dim Especie As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value}", String.Empty)
                    Dim Peneira As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value}", String.Empty)
                    Dim Certificado As String = If(Not IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value) AndAlso Not String.IsNullOrWhiteSpace(dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value), $"{dgv_Estoque.CurrentRow.Cells("DS_CERTIFICADO").Value}", String.Empty)
                    frm_Pedidos_Itens.PreencherObservacaoLote(Lote, Safra, DescricaoSafra, Especie, Peneira, Certificado)

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Itens.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Pedidos_Rapido"

                    frm_Pedidos_Rapido.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Pedidos_Rapido.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"
                    ' The observation goes to txt_OBS_Produto rather than txt_OBS. This opener
                    ' receives no certificado part.
                    frm_Pedidos_Rapido.txt_OBS_Produto.Text = frm_Pedidos_Rapido.txt_OBS_Produto.Text & "Lote: " & dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value
                    frm_Pedidos_Rapido.txt_OBS_Produto.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value), "", " Safra: " & dgv_Estoque.CurrentRow.Cells("CD_SAFRA").Value)
                    frm_Pedidos_Rapido.txt_OBS_Produto.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value), "", " " & dgv_Estoque.CurrentRow.Cells("DS_SAFRA").Value)
                    frm_Pedidos_Rapido.txt_OBS_Produto.Text &= IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value), "", " Espécie: " & dgv_Estoque.CurrentRow.Cells("DS_ESPECIE").Value)
                    ' This last append ends with a trailing space, whether or not a peneira value
                    ' was added. Text appended by a later selection on the same form is therefore
                    ' separated from this one.
                    frm_Pedidos_Rapido.txt_OBS_Produto.Text = frm_Pedidos_Rapido.txt_OBS_Produto.Text & IIf(IsDBNull(dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value), "", " Peneira: " & dgv_Estoque.CurrentRow.Cells("DS_PENEIRA").Value) & " "

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Rapido.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Pedidos_Balcao"

                    ' From here on, most openers receive only the code and the label, with no
                    ' observation text.
                    frm_Pedidos_Balcao.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Pedidos_Balcao.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Balcao.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe"

                    frm_Importar_NFe.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Importar_NFe.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Orcamentos_Itens"

                    frm_Orcamentos_Itens.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Orcamentos_Itens.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Orcamentos_Itens.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Producao_Consumo"

                    frm_Ordem_Producao_Consumo.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Ordem_Producao_Consumo.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Consumo.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Ordem_Producao_Produto_Produzido"

                    frm_Ordem_Producao_Produto_Produzido.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Ordem_Producao_Produto_Produzido.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Produto_Produzido.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Requisicao_Itens"

                    frm_Requisicao_Itens.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Requisicao_Itens.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Itens.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_CTe"

                    frm_Importar_CTe.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Importar_CTe.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_CTe.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe_Outras_Notas"

                    frm_Importar_NFe_Outras_Notas.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Importar_NFe_Outras_Notas.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_Outras_Notas.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe_NotaFiscal_Entrada"

                    frm_Importar_NFe_NotaFiscal_Entrada.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Importar_NFe_NotaFiscal_Entrada.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Contagem_Estoque_Itens"

                    frm_Materiais_Contagem_Estoque_Itens.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Materiais_Contagem_Estoque_Itens.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"
                    ' Only the stock-count opener also receives the row's NR_ESTOQUE, copied into
                    ' its current-stock field.
                    frm_Materiais_Contagem_Estoque_Itens.ed_NrEstoque_Atual.Text = dgv_Estoque.CurrentRow.Cells("NR_ESTOQUE").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Contagem_Estoque_Itens.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Compras_Solicitacao_Transferencias"

                    frm_Compras_Solicitacao_Transferencias.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Compras_Solicitacao_Transferencias.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Solicitacao_Transferencias.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' This opener and the next get no Tab keystroke after the assignment, so focus
                ' stays where it was.
                Case "frm_Materiais_Etiquetas"

                    frm_Materiais_Etiquetas.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Materiais_Etiquetas.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    ' Provider_Erro still runs here even though no Tab follows it.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                ' Last opener handled. After this Case, control goes on to the split check
                ' whatever branch ran.
                Case "frm_Materiais_Almoxarifado_Transferencias"

                    frm_Materiais_Almoxarifado_Transferencias.txt_Lote.Text = dgv_Estoque.CurrentRow.Cells("CD_LOTE").Value
                    frm_Materiais_Almoxarifado_Transferencias.lbl_Lote.Text = $"{dgv_Estoque.CurrentRow.Cells("DS_LOTE").Value}"

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Almoxarifado_Transferencias.txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End Select

            'Gera Produto Fracionado
            If IsNumeric(Cod_Fracionado) Then
                ' The split runs only when Cod_Fracionado passes IsNumeric. It runs after the lot
                ' has been written to the opener and before this form closes.
                Call Gera_Fracionamento()
            End If

            ' Close is reached only when no step above threw. A failure in Gera_Fracionamento
            ' therefore leaves the lookup open, with the opener already holding the new lot.
            Me.Close()

        Catch ex As Exception
            ' The reported text is the exception message, then a new line, then the name of the
            ' running method ("Selecionar"). The form name is passed as the second argument.
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
