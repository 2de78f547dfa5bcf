' Exportar_DDA_BB builds a fixed-position text remittance file of settled DDA payables for one
' company, branch, account and portfolio, and reports the outcome as nodes in the form's TreeView.
' It first checks the inputs through the shared ErrorProvider. It then derives the remittance
' number and file name from the dates and reads Configuracoes_Filial, Contas_A_Pagar_DDA and
' Configuracoes_Filial_DDA through three ADO recordsets on CnBanco, writing each line piece by
' piece with a StreamWriter. The write order is a branch line, a first pass over the payables, two
' lot lines, a second pass over the same payables, a lot trailer and, whatever was found, a file
' trailer. Contador and TotalPagar run on across both passes, and the ProgressBar and status label
' follow the work.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ADODB
Imports MRG.Controls.UI
Imports System.Text
Imports System.Data.SqlClient


Partial Public Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form


    Private Sub Exportar_DDA_BB()

        ' Each failed check only marks its control and does not leave, so every missing field is
        ' flagged before the single check below.
        If Not IsNumeric(txt_Empresa.Text) Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_Empresa, "Informe o Código da Empresa Primeiro")
        If Not IsNumeric(txt_Filial.Text) Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Informe o Código da Filial Primeiro")
        ' Only emptiness is checked here. The folder is not checked, but the writer below is
        ' created inside the Try, so a missing folder is reported as a failure.
        If txt_Caminho_Arquivo.Text = "" Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_Caminho_Arquivo, "Informe o Caminho do Arquivo de Exportação Primeiro")
        If Not IsNumeric(txt_Conta_Corrente.Text) Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_Conta_Corrente, "Informe a Conta Corrente Primeiro")
        If Not IsNumeric(txt_Carteira.Text) Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_Carteira, "Informe a Carteira Primeiro")
        If Not IsDate(txt_DtInicial.Text) Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_DtInicial, "Informe a Data Inicial Primeiro")
        If Not IsDate(txt_DtFinal.Text) Then Call Procedures.Provider_Erro(Variaveis.ErrorProvider, txt_DtFinal, "Informe a Data Final Primeiro")

        ' When Funcoes.Verifica_ErrorProvider returns True for the form, the user is warned, focus
        ' moves to a flagged control and nothing is queried or written.
        If Funcoes.Verifica_ErrorProvider(Me, Variaveis.ErrorProvider) = True Then
            MsgBox("Atenção Campos Obrigatórios não Preenchidos." & vbNewLine & "Verificar os Campos Obrigatórios", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(Variaveis.ErrorProvider, Me)
            Exit Sub
        End If


        ' Clears the previous run's result nodes so the TreeView shows only this export.
        TreeView.Nodes.Clear()

        '* Cria os Nós do TreeView de Retorno
        Dim Nodex = New TreeNode
        Nodex = TreeView.Nodes.Add("Processamento do Arquivo")
        TreeView.SelectedNode = Nodex

        'Pula Linha
        TreeView.Nodes.Add("")

        Dim Caminho As String
        Dim sSQL As String = String.Empty
        Dim sSQL_Header As String = String.Empty
        Dim sSQL_Filtro As String = String.Empty
        Dim CodCedente As String = String.Empty
        Dim CodCedenteF As String = String.Empty
        ' These zero strings are the starting totals; CDbl reads them as 0 on the first addition.
        Dim TotalPagar As String = "0000000000000"
        Dim VlrPagarF As String = "0000000000000"


        ' The dates are among the checks above, so CDate here receives date text.
        Dim dtFinal As Date = CDate(txt_DtFinal.Text)
        ' Day and month are each padded to two digits and joined. For example, day 5 of
        ' month 3 gives "0503", and day 25 of month 12 gives "2512".
        Dim NumRemessa As String = Format(dtFinal.Day, "00") & Format(dtFinal.Month, "00")
        NumRemessa = NumRemessa.PadLeft(4, "0")


        ' Year and month of the initial date are joined without padding, so month 3 adds one digit
        ' and month 11 adds two, after the four-character remittance number and an underscore.
        Dim NomeArquivo As String = "ArquivoImpDDA" & NumRemessa & "_" & Year(CDate(txt_DtInicial.Text)) & Month(CDate(txt_DtInicial.Text)) & ".rem"

        Caminho = txt_Caminho_Arquivo.Text & "\" & NomeArquivo

        Dim fp As StreamWriter = Nothing

        ' Field values are joined straight into the SQL text, and the IsNumeric checks above are
        ' what ensure they are numeric text. This clause picks the branch configuration row by
        ' account, company and branch.
        sSQL_Header = " Where Bco_Conta = " & txt_Conta_Corrente.Text & _
                      " And Empr_Codigo = " & txt_Empresa.Text & _
                      " And Fili_Codigo = " & txt_Filial.Text & _
                      " "

        ' Limits payables to the company and branch, a payment date inside the chosen range
        ' written as dd/MM/yyyy text, and rows with Ctap_Baixado = 'S'.
        sSQL_Filtro = " Where Empr_Codigo = " & txt_Empresa.Text & _
                      " And Fili_Codigo = " & txt_Filial.Text & _
                      " And Cdda_Data_Pagamento BETWEEN '" & Format(CDate(txt_DtInicial.Text), "dd/MM/yyyy") & _
                      "' And '" & Format(CDate(txt_DtFinal.Text), "dd/MM/yyyy") & _
                      "' And Ctap_Baixado = 'S'"

        Dim rsDados As New ADODB.Recordset
        Dim rsHeader As New Recordset
        Dim rsInclusao As New Recordset

        Try


            ProgressBar.Value = 0
            Call Procedures.Loading_Inicia()

            ' Passing False overwrites any existing file of the same name. With ASCII encoding,
            ' characters outside ASCII are written as "?".
            fp = New StreamWriter(Caminho, False, System.Text.Encoding.ASCII)

            ' Client-side cursors make RecordCount hold the real row count, which the If tests and
            ' ProgressBar.Maximum below rely on.
            rsDados.ActiveConnection = CnBanco
            rsDados.CursorLocation = CursorLocationEnum.adUseClient

            rsHeader.ActiveConnection = CnBanco
            rsHeader.CursorLocation = CursorLocationEnum.adUseClient

            rsInclusao.ActiveConnection = CnBanco
            rsInclusao.CursorLocation = CursorLocationEnum.adUseClient


            Dim Contador As Long = 1

            Dim ParcelaC As String = String.Empty

            '***********************************************************************************************************************
            'LAYOUT DETALHE
            '***********************************************************************************************************************

            With rsDados

                ' State 1 is the ADO open state. An open recordset is closed before it is reopened
                ' with a new query.
                If .State = 1 Then .Close()

                Variaveis.st_Status.Text = "Gerando Registros DDA..."
                ' DoEvents lets the status label repaint during this long synchronous run.
                System.Windows.Forms.Application.DoEvents()

                sSQL = "Select * from Configuracoes_Filial" & sSQL_Header & " "

                .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                sSQL = String.Empty

                ' With no configuration row, no branch, detail or lot line is written, but the
                ' file trailer further down still is, with a count of 000001.
                If .RecordCount > 0 Then

                    fp.Write("1")
                    fp.Write(NumRemessa)
                    fp.Write("0103")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("00000000")
                    fp.Write(Space(1))
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")
                    fp.Write("")

                    ' Only the first configuration row is read. Each text field is cut with Mid to
                    ' at most N characters and padded on the right by the {0,-N} format, so it
                    ' always takes exactly N columns.
                    fp.Write(String.Format("{0,-30}", Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 30)))
                    fp.Write(String.Format("{0,-5}", Mid(CStr(.Fields("CODIGO_DOCUMENTO").Value), 1, 5)))
                    fp.Write(String.Format("{0,-15}", Mid(CStr(.Fields("NOSSO_NUMERO").Value), 1, 15)))
                    fp.Write(String.Format("{0,-20}", Mid(CStr(.Fields("COD_BARRAS").Value), 1, 20)))

                    ' Slashes are dropped from the date text, the first five characters are
                    ' written, then characters 6 to 8, which are padded to five columns. The raw
                    ' value is written again on the next line.
                    fp.Write(String.Format("{0,-5}", Mid(Replace(CStr(.Fields("Data_Pagamento").Value), "/", ""), 1, 5)))
                    fp.Write(String.Format("{0,-5}", Mid(Replace(CStr(.Fields("Data_Pagamento").Value), "/", ""), 6, 3)))
                    fp.Write(.Fields("Data_Pagamento").Value)
                    fp.Write("")
                    fp.Write(Space(1))
                    fp.Write(Space(10))
                    fp.WriteLine()

                    With rsInclusao

                        If .State = 1 Then .Close()

                        Variaveis.st_Status.Text = "Gerando Registros DDA da Carteira " & lbl_Carteira.Text & "..."
                        System.Windows.Forms.Application.DoEvents()

                        ' Only payables of the portfolio typed in txt_Carteira are read. This same
                        ' query runs again in the second pass below.
                        sSQL = "Select * from Contas_A_Pagar_DDA" & sSQL_Filtro & " And Ctcr_Carteira = " & txt_Carteira.Text & " "

                        .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                        sSQL = String.Empty

                        If .RecordCount > 0 Then


                            ' The bar goes from 0 to the row count, one step per payable written.
                            ProgressBar.Maximum = .RecordCount

                            Do While Not .EOF


                                fp.Write("1")
                                fp.Write(NumRemessa)
                                fp.Write("0103")
                                ' The running line number is zero-padded to five digits; values of
                                ' 100000 or more print more digits.
                                fp.Write(Format(CDbl(Contador), "00000"))
                                fp.Write("00000")
                                fp.Write(Space(3))
                                fp.Write("")
                                fp.Write("")
                                ' These two values are written raw, with no width, so their length
                                ' shifts every column after them on the line.
                                fp.Write(.Fields("CODIGO_CEDENTE").Value)
                                fp.Write(.Fields("CODIGO_DOCUMENTO").Value)
                                fp.Write("")
                                fp.Write("")
                                fp.Write("")
                                fp.Write("")


                                fp.Write(String.Format("{0,-30}", Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 30)))
                                fp.Write("")
                                ' Payment dates are written as six digits, day, month and
                                ' two-digit year.
                                fp.Write(Format(CDate(.Fields("Data_Pagamento").Value), "ddMMyy"))
                                fp.Write("")
                                fp.Write("")

                                ' TotalPagar is text, so the sum is converted back to a string on
                                ' each row.
                                TotalPagar = CDbl(TotalPagar) + CDbl(.Fields("Juros").Value)

                                ' The amount is formatted with two decimals and the comma dropped.
                                ' Under a culture whose decimal separator is a comma, 123.45
                                ' becomes "0000000000123,45" and then "000000000012345", fifteen
                                ' digits that need no padding.
                                VlrPagarF = Replace(Format(CDbl(.Fields("Juros").Value), "0000000000000.00"), ",", "")
                                fp.Write(VlrPagarF.PadLeft(15, "0"))

                                fp.Write("")
                                fp.Write("")
                                fp.Write("")
                                fp.Write("")
                                fp.Write("")
                                fp.Write("")
                                fp.Write("")
                                fp.Write(Space(3))
                                fp.Write("")
                                fp.Write("")
                                fp.Write("00000")
                                fp.Write(Space(3))
                                fp.Write("0000")
                                fp.Write(.Fields("CODIGO_CEDENTE").Value)
                                ' Document code and NOSSO_NUMERO are joined and left-padded with
                                ' zeros to 20. For example, "12" and "345" give
                                ' "00000000000000012345". PadLeft does not shorten a longer value.
                                ParcelaC = CStr(.Fields("CODIGO_DOCUMENTO").Value & .Fields("NOSSO_NUMERO").Value)
                                fp.Write(ParcelaC.PadLeft(20, "0"))
                                fp.Write(String.Format("{0,-30}", Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 30)))
                                ' Takes at most the first eight characters, trimmed. After padding
                                ' to 20 with zeros the {0,-20} format adds nothing, because the
                                ' text is already 20 long.
                                CodCedente = Trim(Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 8))
                                fp.Write(String.Format("{0,-20}", CodCedente.PadLeft(20, "0")))
                                fp.Write(Format(CDate(.Fields("Data_Pagamento").Value), "ddMMyy"))
                                fp.Write("R$")
                                fp.Write("00000000")

                                VlrPagarF = Replace(Format(CDbl(.Fields("Juros").Value), "0000000000000.00"), ",", "")
                                fp.Write(VlrPagarF.PadLeft(15, "0"))
                                fp.Write(Space(15))
                                fp.Write(Space(5))
                                fp.Write(Space(8))
                                fp.Write(Space(15))
                                fp.Write(Space(18))
                                fp.Write(Space(2))
                                fp.Write(Space(6))

                                ' Dots, slashes and hyphens are removed before padding, so
                                ' "12.345.678/0001-90" becomes the fourteen digits
                                ' "12345678000190".
                                CodCedenteF = Replace(Replace(Replace(CStr(.Fields("Codigo_Cedente").Value), ".", ""), "/", ""), "-", "")
                                fp.Write(CodCedenteF.PadLeft(14, "0"))
                                fp.Write(Space(2))
                                fp.Write("05")
                                fp.Write(Space(5))
                                fp.Write(Space(1))
                                fp.Write(Space(10))

                                fp.WriteLine()

                                Contador = Contador + 1
                                ProgressBar.Value = ProgressBar.Value + 1

                                ' MoveNext ends the loop at EOF. The recordset stays open until it
                                ' is reopened for the second pass.
                                .MoveNext()

                            Loop

                        End If

                    End With

                    With rsHeader

                        If .State = 1 Then .Close()

                        Variaveis.st_Status.Text = "Gerando Lote DDA..."
                        System.Windows.Forms.Application.DoEvents()

                        ' This reads the DDA-specific branch configuration with the same account,
                        ' company and branch filter.
                        sSQL = "Select * from Configuracoes_Filial_DDA" & sSQL_Header & " "

                        .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                        sSQL = String.Empty

                        If .RecordCount > 0 Then

                            fp.Write("1")
                            fp.Write(NumRemessa)
                            fp.Write("0103")
                            fp.Write("")
                            fp.Write("05")
                            fp.Write(Space(3))
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.WriteLine()
                            ' These fields start a new physical line after the lot fields
                            ' written just above.
                            fp.Write("1")
                            fp.Write(NumRemessa)
                            fp.Write("0103")
                            fp.Write(Space(3))
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write("")
                            fp.Write(Space(3))
                            fp.Write("")
                            fp.Write("20")
                            ' Only the first two characters of the payment form combo text are
                            ' written.
                            fp.Write(Mid(cmb_Ind_FormaPagamento.Text, 1, 2))
                            fp.Write("045")
                            fp.Write(Space(1))
                            fp.Write("2")
                            ' Punctuation is removed from the payer's registration number, but
                            ' unlike the cedente code it is not padded, so its length sets the
                            ' later columns.
                            fp.Write(Replace(Replace(Replace(CStr(.Fields("Cnpj_Sacado").Value), ".", ""), "/", ""), "-", ""))
                            fp.Write(Space(4))
                            fp.Write(Space(16))
                            fp.Write(Space(1))
                            fp.Write(Space(1))
                            fp.Write(Space(1))
                            fp.Write(String.Format("{0,-30}", Mid(CStr(.Fields("Razao_Sacado").Value), 1, 30)))
                            fp.Write(Space(30))
                            fp.Write(Space(10))
                            fp.Write(String.Format("{0,-30}", Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 30)))
                            fp.Write(String.Format("{0,-5}", Mid(CStr(.Fields("CODIGO_DOCUMENTO").Value), 1, 5)))
                            fp.Write(String.Format("{0,-15}", Mid(CStr(.Fields("NOSSO_NUMERO").Value), 1, 15)))
                            fp.Write(String.Format("{0,-20}", Mid(CStr(.Fields("COD_BARRAS").Value), 1, 20)))
                            ' Mid keeps up to eight characters, and {0,-5} only sets a minimum
                            ' width, so this field can take five to eight columns.
                            fp.Write(String.Format("{0,-5}", Mid(Replace(CStr(.Fields("Data_Pagamento").Value), "/", ""), 1, 8)))
                            fp.Write(.Fields("Data_Pagamento").Value)
                            fp.Write(Space(8))
                            fp.Write(Space(10))
                            fp.WriteLine()

                            With rsInclusao

                                If .State = 1 Then .Close()

                                Variaveis.st_Status.Text = "Gerando Registros DDA da Carteira " & lbl_Carteira.Text & "..."
                                System.Windows.Forms.Application.DoEvents()

                                sSQL = "Select * from Contas_A_Pagar_DDA" & sSQL_Filtro & " And Ctcr_Carteira = " & txt_Carteira.Text & " "

                                .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                                sSQL = String.Empty

                                If .RecordCount > 0 Then

                                    ' The first pass left the bar full, so it is reset for this
                                    ' pass over the same rows.
                                    ProgressBar.Value = 0
                                    ProgressBar.Maximum = .RecordCount

                                    Do While Not .EOF


                                        ' Second-pass lines start with "3". They keep numbering
                                        ' from where the first pass stopped.
                                        fp.Write("3")
                                        fp.Write(NumRemessa)
                                        fp.Write("0103")
                                        fp.Write(Format(CDbl(Contador), "00000"))
                                        fp.Write("00000")
                                        fp.Write(Space(3))
                                        fp.Write("0000")
                                        fp.Write(.Fields("CODIGO_CEDENTE").Value)
                                        ParcelaC = CStr(.Fields("CODIGO_DOCUMENTO").Value & .Fields("NOSSO_NUMERO").Value)
                                        fp.Write(ParcelaC.PadLeft(20, "0"))
                                        fp.Write(String.Format("{0,-30}", Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 30)))
                                        CodCedente = Trim(Mid(CStr(.Fields("CODIGO_CEDENTE").Value), 1, 8))
                                        fp.Write(String.Format("{0,-20}", CodCedente.PadLeft(20, "0")))
                                        fp.Write(Format(CDate(.Fields("Data_Pagamento").Value), "ddMMyy"))
                                        fp.Write("R$")
                                        fp.Write("00000000")

                                        ' TotalPagar is not reset between the passes, so the value
                                        ' formatted after this loop includes the Juros of both
                                        ' passes.
                                        TotalPagar = CDbl(TotalPagar) + CDbl(.Fields("Juros").Value)

                                        VlrPagarF = Replace(Format(CDbl(.Fields("Juros").Value), "0000000000000.00"), ",", "")
                                        fp.Write(VlrPagarF.PadLeft(15, "0"))
                                        fp.Write(Space(15))
                                        fp.Write(Space(5))
                                        fp.Write(Space(8))
                                        fp.Write(Space(15))
                                        fp.Write(Space(18))
                                        fp.Write(Space(2))
                                        fp.Write(Space(6))

                                        CodCedenteF = Replace(Replace(Replace(CStr(.Fields("Codigo_Cedente").Value), ".", ""), "/", ""), "-", "")
                                        fp.Write(CodCedenteF.PadLeft(14, "0"))
                                        fp.Write(Space(2))
                                        fp.Write("05")
                                        fp.Write(Space(5))
                                        fp.Write(Space(1))
                                        fp.Write(Space(10))

                                        fp.WriteLine()

                                        Contador = Contador + 1
                                        ProgressBar.Value = ProgressBar.Value + 1

                                        .MoveNext()

                                    Loop

                                End If

                            End With

                            ' Lot trailer. It writes the current Contador in five digits, then the
                            ' accumulated total.
                            fp.Write("3")
                            fp.Write(NumRemessa)
                            fp.Write("0103")
                            fp.Write(Space(9))
                            fp.Write(Format(CDbl(Contador), "00000"))

                            ' The text total is formatted the same way as each amount. For
                            ' example, 1234.5 becomes "0000000001234,50" and then
                            ' "000000000123450" under a comma-decimal culture.
                            TotalPagar = Replace(Format(CDbl(TotalPagar), "0000000000000.00"), ",", "")
                            fp.Write(TotalPagar.PadLeft(15, "0"))

                            fp.Write("05")
                            fp.Write(Space(171))
                            fp.Write(Space(10))
                            fp.WriteLine()

                        End If

                    End With

                End If


                ' Contador is converted to text so it can be padded to six digits. Example: 6
                ' lines written leaves Contador at 7, written as "000007".
                Dim ContadorF As String = Contador
                '****************************************************************************************************************
                'LAYOUT TRAILLER DO ARQUIVO DE MOVIMENTO
                '****************************************************************************************************************
                fp.Write("3")
                fp.Write(NumRemessa)
                fp.Write("0103")
                fp.Write(Space(9))
                fp.Write("0000")
                fp.Write(ContadorF.PadLeft(6, "0"))
                fp.Write(Space(211))
                fp.WriteLine()

                ' The writer is closed here, before the success nodes, so the file is complete on
                ' disk when success is reported.
                fp.Close()

            End With


            'Caminho do Arquivo
            Nodex = TreeView.Nodes.Add("")
            TreeView.SelectedNode = Nodex
            ' Shows the same path the writer used.
            Nodex = TreeView.Nodes.Add("Caminho do Arquivo: " & txt_Caminho_Arquivo.Text & "\" & NomeArquivo)
            TreeView.SelectedNode = Nodex
            '----------------------------------------------------------------------

            Nodex = TreeView.Nodes.Add("Arquivo Gerado com Sucesso.")
            TreeView.SelectedNode = Nodex


            ' Loading_Fim runs on both the success and failure paths to end the loading display
            ' started before the writer was opened.
            Call Procedures.Loading_Fim()

            MsgBox("Processamento Concluído Com Sucesso", MsgBoxStyle.Information, My.Application.Info.Title)

            Variaveis.st_Status.Text = "Pronto"
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception

            '* Cria os Subnós do TreeView de Retorno

            Nodex = TreeView.Nodes.Add("Falha no Processamento do Arquivo -----> Erro: " & ex.Message)
            ' The failure node carries only the exception message. Lines already written stay in
            ' the file.
            TreeView.SelectedNode = Nodex

            Call Procedures.Loading_Fim()

            ' fp is still Nothing if the StreamWriter constructor itself failed, for example when
            ' the folder does not exist. Otherwise the partial file is closed but not deleted.
            If fp IsNot Nothing Then fp.Close()

        Finally

            ' Runs on success and failure alike and closes only recordsets still open, so a query
            ' that never ran is skipped.
            If rsDados.State = 1 Then rsDados.Close()
            If rsHeader.State = 1 Then rsHeader.Close()
            If rsInclusao.State = 1 Then rsInclusao.Close()

        End Try


    End Sub

End Class
