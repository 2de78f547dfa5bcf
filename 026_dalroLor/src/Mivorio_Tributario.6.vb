' Exports one fiscal entry, identified by Cd_Lancamento, as an XML document and posts it to an
' integration web service. The method first writes the whole document to a file in the application
' folder with an XmlTextWriter, section by section. Sections come from ADODB recordsets on the
' shared connection CnBanco, and most are switched on by boolean columns of the Lancamentos_Fiscal
' row. The note recordset stays open until the end because later sections read its fields. The
' file is then read back, parsed, and its root element sent to the service. A success reply
' updates the fiscal row with the number the service returns.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Web.Mail
Imports System.Management
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.IO
Imports System.Reflection

Imports DirectShowLib
Imports DirectShowLib.DsToGuid
Imports DirectShowLib.BDA

Imports dalroLor.Procedures
Imports Microsoft.VisualBasic
Imports System.IO.Ports


Partial Public Class Mivorio_Tributario

    ''' <summary>
    ''' Builds, sends and records the export for one fiscal entry. X_Exportacao_Unica only decides
    ''' whether a success message box is shown, so callers exporting many entries can pass False to
    ''' avoid a popup per entry.
    ''' </summary>
    Public Sub LctoFisSai_Outras_Notas_Entradas(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean)

        ' Declared outside the Try so the Catch can add the service reply to the error text; it
        ' stays empty if the failure happens before the service answers.
        Dim Arquivo_XML As String = ""
        ' The writer is created before the Try, so an exception raised while opening the file goes
        ' to the caller and never reaches the Catch below. The file is overwritten on each run.
        Dim Texto As New Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\XML_Mivorio_Tributario.xml", System.Text.Encoding.UTF8)

        ' Shared by several sections: the CFOP text is rebuilt from scratch for each row before it
        ' is written.
        Dim Cfop_Item As String = ""

        Try

            Dim Sql As String

            Dim pXML As New Xml.XmlDocument

            ' Running row numbers, written as an attribute on each repeated element. Each counter
            ' is incremented before use, so the first row of a section gets 1.
            Dim Cont_CPagar_Geral As Long = 0
            Dim Cont_Impostos_Retidos As Long = 0
            Dim Cont_Processos_Juridicos As Long = 0
            Dim Cont_Composicao_Fiscal_ICMS As Long = 0
            Dim Cont_CITENS As Long = 0

            Dim Rst_CPAGAR As New ADODB.Recordset
            Dim Rst_Composicao_Fiscal_ICMS As New ADODB.Recordset
            Dim Rst_Imposto_Retido As New ADODB.Recordset
            Dim Rst_Processo_Juridico As New ADODB.Recordset
            Dim Rst_IPMSituacaolct As New ADODB.Recordset
            Dim Rst_Citens As New ADODB.Recordset
            Dim Rst_Tributos As New ADODB.Recordset

            Frm_Principal.st_Status.Text = "Iniciando Processo."

            Application.DoEvents()

            Dim Rst_Lcto_Fiscal As New ADODB.Recordset

            ' CursorLocation 3 is a client-side cursor. With it RecordCount returns the real
            ' number of rows, which the emptiness checks below depend on.
            Rst_Lcto_Fiscal.ActiveConnection = CnBanco
            Rst_Lcto_Fiscal.CursorLocation = 3

            ' The key is an Integer parameter, so only digits are concatenated into the query
            ' text.
            Sql = "Select * From Lancamentos_Fiscal Where Cd_Lancamento = " & Cd_Lancamento & ""

            ' The arguments 2 and 1 set a dynamic cursor type and read-only locking; nothing in
            ' this method writes through a recordset.
            Rst_Lcto_Fiscal.Open(Sql, , 2, 1)
            Sql = ""

            ' No fiscal row means nothing to export. The writer is closed before leaving so the
            ' file is not left locked. Loading_Inicia has not run yet, so there is no loading
            ' state to undo.
            If Rst_Lcto_Fiscal.RecordCount <= 0 Then
                MsgBox("Não existem nota(s) para ser(em) exportada(s).", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Rst_Lcto_Fiscal.Close() : Rst_Lcto_Fiscal = Nothing

                Texto.Close()

                Exit Sub
            End If

            ' From here on, every start element must be matched by an end element. Otherwise later
            ' sections nest inside the unclosed one and the root closes at the wrong depth.
            Texto.WriteStartDocument()

            Texto.WriteStartElement("Lancamentos_Fiscal_Entradas")
            Texto.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            Texto.WriteAttributeString("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")

            ' Paired with Loading_Fim near the end of the Try.
            Loading_Inicia(False)

            ' Reads a field through the recordset's default Fields property. The header section is
            ' written only when this flag is True.
            If Rst_Lcto_Fiscal("Nfs_Nucleo_Aplicacao").Value = True Then

                ' Each section sets the status label and calls DoEvents so the form repaints while
                ' the long run of queries and writes is still on the UI thread.
                Frm_Principal.st_Status.Text = "Iniciando Processo: Nota(s) Fiscal de Saída."

                Application.DoEvents()

                Rst_CPAGAR.ActiveConnection = CnBanco
                Rst_CPAGAR.CursorLocation = 3

                Sql = "Select * From Saida_Mestre Where Cd_Lancamento = " & Cd_Lancamento

                ' The fields below are read without moving or checking EOF. An entry with no row
                ' here therefore raises an ADO error, which ends up in the Catch.
                Rst_CPAGAR.Open(Sql, , 2, 1)
                Sql = ""

                Texto.WriteStartElement("OutrasNotas_Notas_Entrada")
                ' Fields written without an IsDBNull test must hold a value. Passing DBNull where
                ' a String is expected throws an InvalidCastException.
                Texto.WriteElementString("CodEmpresa", Rst_CPAGAR.Fields("Cd_Empresa").Value)
                Texto.WriteElementString("CNPJEmpresa", Rst_CPAGAR.Fields("Cnpj_Empresa").Value)
                Texto.WriteElementString("FilialEmpresa", Rst_CPAGAR.Fields("CdFl_Empresa").Value)
                Texto.WriteElementString("CodEstab", Rst_CPAGAR.Fields("Cd_Estabelecimento").Value)
                Texto.WriteElementString("Modelo", Rst_CPAGAR.Fields("Ds_Modelo").Value)

                ' Nullable columns follow this pattern: a null becomes an empty element, so the
                ' element is still present and the element order stays fixed.
                If IsDBNull(Rst_CPAGAR.Fields("Ds_Chave_Nota_Fiscal_Eletronica").Value) = False Then
                    Texto.WriteElementString("ChaveNotaFiscalElet", Rst_CPAGAR.Fields("Ds_Chave_Nota_Fiscal_Eletronica").Value)
                Else
                    Texto.WriteElementString("ChaveNotaFiscalElet", "")
                End If

                Texto.WriteElementString("Observacao", Rst_CPAGAR.Fields("Ds_Obs").Value)
                Texto.WriteElementString("CreditoICMS", Rst_CPAGAR.Fields("Vl_Aproveita_Credito_ICMS_DFil").Value)
                ' A boolean column is converted to its text form, True or False, when passed as
                ' the element value.
                Texto.WriteElementString("BaixaEstoque", Rst_CPAGAR.Fields("St_Movto_Bx_Estoque").Value)

                If IsDBNull(Rst_CPAGAR.Fields("Vl_Base_Calculo_Icms").Value) = False Then
                    Texto.WriteElementString("VlNotaFiscal", Rst_CPAGAR.Fields("Vl_Base_Calculo_Icms").Value)
                Else
                    Texto.WriteElementString("VlNotaFiscal", "")
                End If

                If IsDBNull(Rst_CPAGAR.Fields("Vl_Custo_Bem_Servico").Value) = False Then
                    Texto.WriteElementString("VlContabil", Rst_CPAGAR.Fields("Vl_Custo_Bem_Servico").Value)
                Else
                    Texto.WriteElementString("VlContabil", "")
                End If

                Texto.WriteElementString("TipoNota", Rst_CPAGAR.Fields("St_Tipo_Nota").Value)

                If IsDBNull(Rst_CPAGAR.Fields("CodEstab_OBE").Value) = False Then
                    Texto.WriteElementString("CodEstab_OBE", Rst_CPAGAR.Fields("CodEstab_OBE").Value)
                Else
                    Texto.WriteElementString("CodEstab_OBE", "")
                End If

                Texto.WriteElementString("NotaEncerramentoExportacao", Rst_CPAGAR.Fields("NotaEncerramentoExportacao").Value)

                ' The type-of-note value is repeated in a second element only for notes flagged as
                ' closing an export. Otherwise an empty element keeps its position.
                If Rst_CPAGAR.Fields("NotaEncerramentoExportacao").Value = True Then
                    Texto.WriteElementString("", Rst_CPAGAR.Fields("St_Tipo_Nota").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                If IsDBNull(Rst_CPAGAR.Fields("").Value) = False Then
                    Texto.WriteElementString("", Rst_CPAGAR.Fields("").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                If IsDBNull(Rst_CPAGAR.Fields("").Value) = False Then
                    Texto.WriteElementString("", Rst_CPAGAR.Fields("").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                If IsDBNull(Rst_CPAGAR.Fields("").Value) = False Then
                    Texto.WriteElementString("", Rst_CPAGAR.Fields("").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                Texto.WriteElementString("", Rst_CPAGAR.Fields("").Value)

                ' Closes the header element opened above.
                Texto.WriteEndElement()

                ' The recordset is closed and released as soon as its section is written, because
                ' the header is not needed again.
                Rst_CPAGAR.Close()
                Rst_CPAGAR = Nothing

            End If

            ' A separate flag on the fiscal row turns the composition section on or off. When it
            ' is False, no query runs and no element is written for this section.
            If Rst_Lcto_Fiscal("").Value = True Then

                Frm_Principal.st_Status.Text = ""

                Application.DoEvents()

                Rst_Composicao_Fiscal_ICMS.ActiveConnection = CnBanco
                Rst_Composicao_Fiscal_ICMS.CursorLocation = 3

                Sql = "" & Cd_Lancamento & ""
                Rst_Composicao_Fiscal_ICMS.Open(Sql, , 2, 1)
                Sql = ""

                ' An empty result writes nothing but still reaches the Close below, so the
                ' recordset is not left open.
                If Rst_Composicao_Fiscal_ICMS.RecordCount > 0 Then

                    Rst_Composicao_Fiscal_ICMS.MoveFirst()

                    While Rst_Composicao_Fiscal_ICMS.EOF = False

                        ' Cont_CPagar_Geral numbers the rows of this section. It is reset after
                        ' the loop and reused for a later section.
                        Cont_CPagar_Geral = Cont_CPagar_Geral + 1

                        ' Each row produces an outer element carrying the sequence attribute and
                        ' an inner element holding the fields. Both are closed at the end of the
                        ' row.
                        Texto.WriteStartElement("")
                        Texto.WriteAttributeString("", Cont_CPagar_Geral)
                        Texto.WriteStartElement("")
                        Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                        Texto.WriteElementString("", Rst_Composicao_Fiscal_ICMS("").Value)
                        Texto.WriteElementString("CodEmpresa", Rst_Composicao_Fiscal_ICMS("").Value)
                        Texto.WriteElementString("", Rst_Composicao_Fiscal_ICMS("").Value)

                        ' Only a numeric value is passed through. Anything else, such as text or
                        ' null, becomes an empty element.
                        If IsNumeric(Rst_Composicao_Fiscal_ICMS("").Value) Then
                            Texto.WriteElementString("", Rst_Composicao_Fiscal_ICMS("").Value)
                        Else
                            Texto.WriteElementString("", "")
                        End If

                        If IsDBNull(Rst_Composicao_Fiscal_ICMS("").Value) = False Then
                            ' Turns an 8-character compact value into three dot-separated groups
                            ' of 4, 2 and 2 characters. For example, 12345678 becomes 1234.56.78.
                            Texto.WriteElementString("", Mid(Rst_Composicao_Fiscal_ICMS("").Value, 1, 4) & "." & Mid(Rst_Composicao_Fiscal_ICMS("").Value, 5, 2) & "." & Mid(Rst_Composicao_Fiscal_ICMS("").Value, 7, 2))
                        Else
                            Texto.WriteElementString("", "")
                        End If

                        Texto.WriteElementString("", Rst_Composicao_Fiscal_ICMS("").Value)
                        Texto.WriteElementString("", Rst_Composicao_Fiscal_ICMS("").Value)

                        Texto.WriteEndElement()
                        Texto.WriteEndElement()

                        Rst_Composicao_Fiscal_ICMS.MoveNext()

                    End While

                End If

                Rst_Composicao_Fiscal_ICMS.Close()
                Rst_Composicao_Fiscal_ICMS = Nothing
                ' Resetting here makes the later section that reuses this counter start again at
                ' 1.
                Cont_CPagar_Geral = 0

            End If

            Frm_Principal.st_Status.Text = ""

            Application.DoEvents()

            ' Unlike the other recordsets, this one is not closed after its section. The item, IPM
            ' and item-detail sections read its fields, so it is only closed after the writer is
            ' finished.
            Dim Rst_Nota As New ADODB.Recordset
            ' Stays empty when the entry has no note row. Later sections then write an empty note
            ' identifier.
            Dim Id_Nota As String = ""
            Dim Vl_Isentas_Nota As String = ""
            Dim Vl_Outras_Nota As String = ""

            Rst_Nota.ActiveConnection = CnBanco
            Rst_Nota.CursorLocation = 3

            ' The note section is written on every export, without a flag check, as long as its
            ' query returns a row.
            Sql = "" & Cd_Lancamento
            Rst_Nota.Open(Sql, , 2, 1)
            Sql = ""

            If Rst_Nota.RecordCount > 0 Then

                ' The note identifier is kept as text and repeated in each later section so their
                ' rows can be linked back to this note.
                Id_Nota = "" & Rst_Nota("").Value

                ' Either the exempt amount gets a field value or the other amount becomes 0. When
                ' the first test fails, Vl_Isentas_Nota stays empty and is written as an empty
                ' element.
                If Rst_Nota("").Value = 0 Then
                    Vl_Isentas_Nota = Rst_Nota("").Value
                Else
                    Vl_Outras_Nota = 0
                End If

                ' A value of 4 in this field overrides the previous choice and zeroes both
                ' amounts.
                If Rst_Nota("").Value = 4 Then
                    Vl_Isentas_Nota = 0
                    Vl_Outras_Nota = 0
                End If

                Texto.WriteStartElement("")
                Texto.WriteElementString("", Id_Nota)
                Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Trim(Rst_Nota("").Value))
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)

                If IsDBNull(Rst_Nota("").Value) = False Then
                    Texto.WriteElementString("", Rst_Nota("").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                ' The date columns are converted with CDate and then formatted as text, so a null
                ' or non-date value raises an error here.
                Texto.WriteElementString("", Format(CDate(Rst_Nota("").Value), ""))
                Texto.WriteElementString("", Format(CDate(Rst_Nota("").Value), ""))

                If Rst_Nota("").Value = 2 Then
                    ' CStr(CDbl(...)) follows the machine's regional settings, so a comma
                    ' decimal separator is replaced by a point, as in the other amounts.
                    Texto.WriteElementString("", Replace(CStr(CDbl(Rst_Nota("").Value)), ",", "."))
                Else
                    Texto.WriteElementString("", "")
                End If

                ' These amounts are written only when the tested field is 2. Any other value
                ' writes an empty element in the same position.
                If Rst_Nota("").Value = 2 Then
                    Texto.WriteElementString("", Replace(CStr(CDbl(Rst_Nota("").Value)), ",", "."))
                Else
                    Texto.WriteElementString("", "")
                End If

                If Rst_Nota("").Value = 2 Then
                    Texto.WriteElementString("", Replace(CStr(CDbl(Rst_Nota("").Value)), ",", "."))
                Else
                    Texto.WriteElementString("", "")
                End If

                ' Written as the strings set above: a number converted with the current culture,
                ' "0", or empty.
                Texto.WriteElementString("", Vl_Outras_Nota)
                Texto.WriteElementString("", Vl_Isentas_Nota)

                ' The note type decides which fixed text is written. "OBE" takes the first branch,
                ' and every other type, including null-free values that differ in case, takes the
                ' second.
                If Rst_Nota("St_Tipo_Nota").Value = "OBE" Then
                    Texto.WriteElementString("", "")
                Else
                    Texto.WriteElementString("", "")
                End If

                Texto.WriteElementString("", "")
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)

                ' CDbl requires a numeric, non-null value here. A positive value writes fixed
                ' text, while zero or a negative value writes the field itself.
                If CDbl(Rst_Nota("").Value) > 0 Then
                    Texto.WriteElementString("", "")
                Else
                    Texto.WriteElementString("", Rst_Nota("").Value)
                End If

                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", "")

                If IsDBNull(Rst_Nota("").Value) = False Then
                    Texto.WriteElementString("", Rst_Nota("").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                If IsDBNull(Rst_Nota("").Value) = False Then
                    Texto.WriteElementString("", Rst_Nota("").Value)
                Else
                    Texto.WriteElementString("", "")
                End If

                If Rst_Nota("").Value > 0 Then
                    ' Format produces a culture-dependent decimal separator, so commas become
                    ' points. For example, 1234,56 is written as 1234.56.
                    Texto.WriteElementString("", Replace(Format(CDbl(Rst_Nota("").Value), ""), ",", "."))
                Else
                    Texto.WriteElementString("", "")
                End If

                If Rst_Nota("").Value > 0 Then
                    Texto.WriteElementString("", "")
                Else
                    Texto.WriteElementString("", "")
                End If

                Texto.WriteElementString("", Replace(Format(CDbl(Rst_Nota("").Value), ""), ",", "."))
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", Rst_Nota("").Value)

                ' Both of these choices hinge on the field being 2. Each writes one of two fixed
                ' texts, so the element count does not change.
                If Rst_Nota("").Value = 2 Then
                    Texto.WriteElementString("", "")
                Else
                    Texto.WriteElementString("", "")
                End If

                If Rst_Nota("").Value = 2 Then
                    Texto.WriteElementString("", "")
                Else
                    Texto.WriteElementString("", "")
                End If

                Texto.WriteElementString("", "")
                Texto.WriteElementString("", "")
                Texto.WriteElementString("", Rst_Nota("").Value)
                Texto.WriteElementString("", "")
                Texto.WriteElementString("", "")
                Texto.WriteElementString("", "")

                ' Closes the note element. The recordset itself stays open for the sections below.
                Texto.WriteEndElement()

            End If

            Frm_Principal.st_Status.Text = ""

            Application.DoEvents()

            ' Holds the item-level exempt and other amounts. These values are recomputed for each
            ' row in the loop.
            Dim Rst_Itens As New ADODB.Recordset
            Dim Vl_Isentas_Item As String = ""
            Dim Vl_Outras_Item As String = ""

            Rst_Itens.ActiveConnection = CnBanco
            Rst_Itens.CursorLocation = 3

            Sql = "" & Cd_Lancamento
            Rst_Itens.Open(Sql, , 2, 1)
            Sql = ""

            ' Item rows are exported on every run, with no flag check, numbered by
            ' Cont_Composicao_Fiscal_ICMS.
            If Rst_Itens.RecordCount > 0 Then

                Rst_Itens.MoveFirst()

                While Rst_Itens.EOF = False

                    ' The equal and not-equal tests are complementary for non-null values. Each
                    ' row therefore overwrites both amounts, and no value carries over from the
                    ' previous item.
                    If Rst_Itens("").Value = Rst_Itens("").Value Then
                        Vl_Isentas_Item = 0
                        Vl_Outras_Item = 0
                    End If

                    If Rst_Itens("").Value <> Rst_Itens("").Value Then
                        If Rst_Itens("").Value = 1 Then
                            ' The difference of the first two fields plus the third goes to exempt
                            ' when the flag is 1, and to other otherwise. For example, 100 - 80 +
                            ' 5 gives 25.
                            Vl_Isentas_Item = Rst_Itens("").Value - Rst_Itens("").Value + Rst_Itens("").Value
                            Vl_Outras_Item = 0
                        Else
                            Vl_Outras_Item = Rst_Itens("").Value - Rst_Itens("").Value + Rst_Itens("").Value
                            Vl_Isentas_Item = 0
                        End If
                    End If

                    Cont_Composicao_Fiscal_ICMS = Cont_Composicao_Fiscal_ICMS + 1

                    Texto.WriteStartElement("")
                    Texto.WriteAttributeString("", Cont_Composicao_Fiscal_ICMS)
                    Texto.WriteStartElement("")
                    Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                    Texto.WriteElementString("", Rst_Itens("").Value)
                    Texto.WriteElementString("", Id_Nota)

                    ' The CFOP code loses its dots, then gets a suffix chosen by a field's value
                    ' of 0, 1 or 2. For example, 1.102 becomes 1102 before the suffix is added.
                    ' Any other value leaves it without a suffix.
                    Cfop_Item = Replace(Rst_Itens("Cd_Cfop").Value, ".", "")

                    Select Case Rst_Itens("").Value
                        Case 0
                            Cfop_Item = Cfop_Item & Rst_Itens("").Value
                        Case 1
                            Cfop_Item = Cfop_Item & Rst_Itens("").Value
                        Case 2
                            Cfop_Item = Cfop_Item & Rst_Itens("").Value
                    End Select

                    Cfop_Item = Replace(Cfop_Item, "", "")

                    Texto.WriteElementString("", Cfop_Item)
                    Texto.WriteElementString("", "")
                    ' The item row takes its date from the note recordset. This requires the note
                    ' to have a current row, otherwise ADO raises an error that reaches the Catch.
                    Texto.WriteElementString("", Format(CDate(Rst_Nota("").Value), ""))

                    ' Item amounts are filled only when the note field is 2. In the other case six
                    ' empty elements are written, so the item element keeps the same layout.
                    If Rst_Nota("").Value = 2 Then
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Itens("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Itens("").Value + Rst_Itens("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Itens("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Itens("").Value), ""), ",", "."))
                        ' These amounts were converted to text with the current culture when
                        ' assigned, so their commas are replaced here rather than through Format.
                        Texto.WriteElementString("", Replace(Vl_Isentas_Item, ",", "."))
                        Texto.WriteElementString("", Replace(Vl_Outras_Item, ",", "."))
                    Else
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                    End If

                    Texto.WriteElementString("", "")
                    Texto.WriteElementString("", "")

                    Texto.WriteEndElement()
                    Texto.WriteEndElement()

                    Rst_Itens.MoveNext()

                End While

            End If

            ' The items recordset is closed whether or not it had rows.
            Rst_Itens.Close()
            Rst_Itens = Nothing

            ' The retained-tax section is gated by its own flag on the fiscal row.
            If Rst_Lcto_Fiscal("").Value = True Then

                Frm_Principal.st_Status.Text = ""

                Application.DoEvents()

                Rst_Imposto_Retido.ActiveConnection = CnBanco
                Rst_Imposto_Retido.CursorLocation = 3

                Sql = "" & Cd_Lancamento
                Rst_Imposto_Retido.Open(Sql, , 2, 1)
                Sql = ""

                If Rst_Imposto_Retido.RecordCount > 0 Then

                    Rst_Imposto_Retido.MoveFirst()

                    ' Opens one wrapper for the whole section. A summary element is taken from the
                    ' first row before the loop starts.
                    Texto.WriteStartElement("")
                    Texto.WriteStartElement("")
                    Texto.WriteElementString("Modelo", Rst_Imposto_Retido("").Value)
                    Texto.WriteElementString("", Replace(Format(CDbl(Rst_Imposto_Retido("").Value), ""), ",", "."))
                    Texto.WriteEndElement()

                    ' The loop begins again at the first row, so that row appears both in the
                    ' summary element and as the first detail element.
                    While Rst_Imposto_Retido.EOF = False

                        Texto.WriteStartElement("")
                        ' Each detail element repeats the total row count after the row's value.
                        Texto.WriteElementString("Modelo", Rst_Imposto_Retido("").Value & "" & Rst_Imposto_Retido.RecordCount)
                        Texto.WriteElementString("", Format(CDate(Rst_Imposto_Retido("").Value), ""))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Imposto_Retido("").Value), ""), ",", "."))
                        Texto.WriteEndElement()

                        Rst_Imposto_Retido.MoveNext()

                    End While

                    ' Closes the wrapper opened before the summary, which holds all the detail
                    ' elements.
                    Texto.WriteEndElement()

                End If

                Rst_Imposto_Retido.Close()
                Rst_Imposto_Retido = Nothing

            End If

            ' The legal-proceeding section is gated by another flag and numbered by
            ' Cont_CPagar_Geral. That counter restarts from the reset done after the composition
            ' section.
            If Rst_Lcto_Fiscal("").Value = True Then

                Frm_Principal.st_Status.Text = ""

                Application.DoEvents()

                ' Declared as strings initialized from 0, so each starts as "0". Each row
                ' overwrites them before they are written.
                Dim Vl_Isentas_Dif As String = 0
                Dim Vl_Outras_Dif As String = 0
                Dim Vl_Isentas_Base As String = 0
                Dim Vl_Outras_Base As String = 0

                Rst_Processo_Juridico.ActiveConnection = CnBanco
                Rst_Processo_Juridico.CursorLocation = 3

                Sql = "" & Cd_Lancamento & ""
                Rst_Processo_Juridico.Open(Sql, , 2, 1)
                Sql = ""

                If Rst_Processo_Juridico.RecordCount > 0 Then

                    Rst_Processo_Juridico.MoveFirst()

                    While Rst_Processo_Juridico.EOF = False

                        If Rst_Processo_Juridico("").Value = Rst_Processo_Juridico("").Value Then
                            Vl_Isentas_Dif = 0
                            Vl_Outras_Dif = 0
                        End If

                        ' A difference is recorded only when the compared fields differ and the
                        ' second test allows it. The flag value 1 sends it to exempt, and any
                        ' other value sends it to other. In all remaining cases both are 0.
                        If Rst_Processo_Juridico("").Value <> Rst_Processo_Juridico("").Value Then
                            If Rst_Processo_Juridico("").Value = 1 Then
                                If Rst_Processo_Juridico("").Value <= Rst_Processo_Juridico("").Value Then
                                    Vl_Isentas_Dif = Rst_Processo_Juridico("").Value - Rst_Processo_Juridico("").Value
                                    Vl_Outras_Dif = 0
                                Else
                                    Vl_Isentas_Dif = 0
                                    Vl_Outras_Dif = 0
                                End If
                            Else
                                If Rst_Processo_Juridico("").Value <= Rst_Processo_Juridico("").Value Then
                                    Vl_Outras_Dif = Rst_Processo_Juridico("").Value - Rst_Processo_Juridico("").Value
                                    Vl_Isentas_Dif = 0
                                Else
                                    Vl_Isentas_Dif = 0
                                    Vl_Outras_Dif = 0
                                End If
                            End If
                        End If

                        ' Only the exempt base can take a field value. Vl_Outras_Base is set to 0
                        ' in both branches, so its element carries 0 on every row.
                        If Rst_Processo_Juridico("").Value = 0 Then
                            Vl_Isentas_Base = Rst_Processo_Juridico("").Value
                            Vl_Outras_Base = 0
                        Else
                            Vl_Outras_Base = 0
                            Vl_Isentas_Base = 0
                        End If

                        Cont_CPagar_Geral = Cont_CPagar_Geral + 1

                        Texto.WriteStartElement("")
                        Texto.WriteAttributeString("", Cont_CPagar_Geral)
                        Texto.WriteStartElement("")
                        Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                        Texto.WriteElementString("", Rst_Processo_Juridico("").Value)
                        Texto.WriteElementString("", Id_Nota)
                        Texto.WriteElementString("", Format(CDate(Rst_Processo_Juridico("").Value), ""))
                        ' The same sequence number that goes into the attribute is also written as
                        ' the FilialEmpresa element of the row.
                        Texto.WriteElementString("FilialEmpresa", Cont_CPagar_Geral)
                        Texto.WriteElementString("", Rst_Processo_Juridico("").Value)

                        ' The same CFOP rule as the items: dots removed, then a suffix chosen by a
                        ' value of 0, 1 or 2.
                        Cfop_Item = Replace(Rst_Processo_Juridico("Cd_Cfop").Value, ".", "")

                        Select Case Rst_Processo_Juridico("").Value
                            Case 0
                                Cfop_Item = Cfop_Item & Rst_Processo_Juridico("").Value
                            Case 1
                                Cfop_Item = Cfop_Item & Rst_Processo_Juridico("").Value
                            Case 2
                                Cfop_Item = Cfop_Item & Rst_Processo_Juridico("").Value
                        End Select

                        Cfop_Item = Replace(Cfop_Item, "", "")

                        Texto.WriteElementString("", Cfop_Item)
                        Texto.WriteElementString("", Rst_Processo_Juridico("").Value)
                        Texto.WriteElementString("", Rst_Processo_Juridico("").Value)
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Vl_Isentas_Dif, ",", "."))
                        Texto.WriteElementString("", Replace(Vl_Outras_Dif, ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Vl_Outras_Base, ",", "."))
                        Texto.WriteElementString("", Replace(Vl_Isentas_Base, ",", "."))
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))

                        ' A positive value writes fixed text, while zero or a negative value
                        ' writes the formatted amount. Because of CDbl, the field must be numeric
                        ' and non-null.
                        If CDbl(Rst_Processo_Juridico("").Value) > 0 Then
                            Texto.WriteElementString("", "")
                        Else
                            Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        End If

                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Processo_Juridico("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Rst_Processo_Juridico("").Value)
                        Texto.WriteElementString("", Rst_Processo_Juridico("").Value)
                        Texto.WriteElementString("", "")

                        ' A zero value is replaced by fixed text, and other values are written as
                        ' they are.
                        If Rst_Processo_Juridico("").Value = 0 Then
                            Texto.WriteElementString("", "")
                        Else
                            Texto.WriteElementString("", Rst_Processo_Juridico("").Value)
                        End If

                        Texto.WriteElementString("", "")
                        ' These values are written without Format, so a comma from the database's
                        ' text conversion is swapped for a point directly.
                        Texto.WriteElementString("", Replace(Rst_Processo_Juridico("").Value, ",", "."))
                        Texto.WriteElementString("", Replace(Rst_Processo_Juridico("").Value, ",", "."))
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")

                        If Rst_Processo_Juridico("").Value = True Then
                            Texto.WriteElementString("", "")
                        Else
                            Texto.WriteElementString("", "")
                        End If

                        Texto.WriteEndElement()
                        Texto.WriteEndElement()

                        Rst_Processo_Juridico.MoveNext()

                    End While

                End If

                Rst_Processo_Juridico.Close()
                Rst_Composicao_Fiscal_ICMS = Nothing

            End If

            ' This section is gated by its own flag and numbered by Cont_Impostos_Retidos, which
            ' no other section increments.
            If Rst_Lcto_Fiscal("").Value = True Then

                Frm_Principal.st_Status.Text = ""

                Application.DoEvents()

                Rst_IPMSituacaolct.ActiveConnection = CnBanco
                Rst_IPMSituacaolct.CursorLocation = 3

                Sql = "" & Cd_Lancamento & ""
                Rst_IPMSituacaolct.Open(Sql, , 2, 1)
                Sql = ""

                If Rst_IPMSituacaolct.RecordCount > 0 Then

                    Rst_IPMSituacaolct.MoveFirst()

                    While Rst_IPMSituacaolct.EOF = False

                        Cont_Impostos_Retidos = Cont_Impostos_Retidos + 1

                        Texto.WriteStartElement("")
                        Texto.WriteAttributeString("", Cont_Impostos_Retidos)
                        Texto.WriteStartElement("")
                        Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                        Texto.WriteElementString("", Rst_IPMSituacaolct("").Value)
                        Texto.WriteElementString("", Id_Nota)
                        ' The date comes from the note recordset, not from this section's rows.
                        Texto.WriteElementString("", Format(CDate(Rst_Nota("").Value), ""))
                        Texto.WriteElementString("FilialEmpresa", Cont_Impostos_Retidos)
                        Texto.WriteElementString("", Rst_IPMSituacaolct("").Value)

                        Cfop_Item = Replace(Rst_IPMSituacaolct("Cd_Cfop").Value, ".", "")

                        Select Case Rst_IPMSituacaolct("").Value
                            Case 0
                                Cfop_Item = Cfop_Item & Rst_IPMSituacaolct("").Value
                            Case 1
                                Cfop_Item = Cfop_Item & Rst_IPMSituacaolct("").Value
                            Case 2
                                Cfop_Item = Cfop_Item & Rst_IPMSituacaolct("").Value
                        End Select

                        Cfop_Item = Replace(Cfop_Item, "", "")

                        Texto.WriteElementString("", Cfop_Item)
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_IPMSituacaolct("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_IPMSituacaolct("").Value), ""), ",", "."))

                        ' The amount is written only when the tested field is 3. Otherwise an
                        ' empty element is written in its place.
                        If Rst_IPMSituacaolct("").Value = 3 Then
                            Texto.WriteElementString("", Replace(Format(CDbl(Rst_IPMSituacaolct("").Value), ""), ",", "."))
                        Else
                            Texto.WriteElementString("", "")
                        End If

                        Texto.WriteElementString("", Rst_IPMSituacaolct("").Value)
                        Texto.WriteElementString("", Replace(Rst_IPMSituacaolct("").Value, ",", "."))
                        Texto.WriteElementString("", Replace(Rst_IPMSituacaolct("").Value, ",", "."))
                        Texto.WriteElementString("", Rst_IPMSituacaolct("").Value)
                        Texto.WriteElementString("", Replace(Rst_IPMSituacaolct("").Value, ",", "."))
                        Texto.WriteElementString("", Replace(Rst_IPMSituacaolct("").Value, ",", "."))
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")

                        ' This optional column follows the same rule as the others: null becomes
                        ' an empty element.
                        If IsDBNull(Rst_IPMSituacaolct("").Value) = False Then
                            Texto.WriteElementString("", Rst_IPMSituacaolct("").Value)
                        Else
                            Texto.WriteElementString("", "")
                        End If

                        Texto.WriteEndElement()
                        Texto.WriteEndElement()

                        Rst_IPMSituacaolct.MoveNext()

                    End While

                End If

                Rst_IPMSituacaolct.Close()
                Rst_IPMSituacaolct = Nothing

            End If

            ' This section is gated by its own flag and numbered by Cont_Processos_Juridicos.
            If Rst_Lcto_Fiscal("").Value = True Then

                Frm_Principal.st_Status.Text = ""

                Application.DoEvents()

                Rst_Citens.ActiveConnection = CnBanco
                Rst_Citens.CursorLocation = 3

                Sql = "" & Cd_Lancamento
                Rst_Citens.Open(Sql, , 2, 1)
                Sql = ""

                If Rst_Citens.RecordCount > 0 Then

                    Rst_Citens.MoveFirst()

                    While Rst_Citens.EOF = False

                        Cont_Processos_Juridicos = Cont_Processos_Juridicos + 1

                        Texto.WriteStartElement("")
                        Texto.WriteAttributeString("", Cont_Processos_Juridicos)
                        Texto.WriteStartElement("")
                        Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                        Texto.WriteElementString("", Rst_Citens("").Value)
                        Texto.WriteElementString("", Id_Nota)
                        Texto.WriteElementString("", Format(CDate(Rst_Nota("").Value), ""))
                        Texto.WriteElementString("FilialEmpresa", Cont_Processos_Juridicos)
                        Texto.WriteElementString("", Rst_Citens("").Value)
                        ' Here the CFOP only loses its dots. No suffix is appended, unlike the
                        ' item, proceeding and IPM sections.
                        Texto.WriteElementString("", Replace(Rst_Citens("Cd_Cfop").Value, ".", ""))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Citens("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Rst_Citens("").Value)
                        Texto.WriteElementString("", Replace(Rst_Citens("").Value, ",", "."))
                        Texto.WriteElementString("", Rst_Citens("").Value)
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Citens("").Value), ""), ",", "."))
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Citens("").Value), ""), ",", "."))
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")
                        ' Also taken from the current note row, so the note recordset must still
                        ' be open and positioned.
                        Texto.WriteElementString("", Rst_Nota("").Value)
                        Texto.WriteElementString("", "")
                        Texto.WriteElementString("", "")

                        Texto.WriteEndElement()
                        Texto.WriteEndElement()

                        Rst_Citens.MoveNext()

                    End While

                End If

                Rst_Citens.Close()
                Rst_Citens = Nothing

            End If

            ' The last flagged section writes one element per row. Each element holds the company
            ' code, the note identifier, one field, and one formatted amount, numbered by
            ' Cont_CITENS.
            If Rst_Lcto_Fiscal("").Value = True Then

                Frm_Principal.st_Status.Text = ""

                Application.DoEvents()

                Rst_Tributos.ActiveConnection = CnBanco
                Rst_Tributos.CursorLocation = 3

                Sql = "" & Cd_Lancamento
                Rst_Tributos.Open(Sql, , 2, 1)
                Sql = ""

                If Rst_Tributos.RecordCount > 0 Then

                    Rst_Tributos.MoveFirst()

                    While Rst_Tributos.EOF = False

                        Cont_CITENS = Cont_CITENS + 1

                        Texto.WriteStartElement("")
                        Texto.WriteAttributeString("", Cont_CITENS)
                        Texto.WriteStartElement("")
                        Texto.WriteElementString("", Codigo_Empresa_Mivorio_Tributario)
                        Texto.WriteElementString("", Id_Nota)
                        Texto.WriteElementString("", Rst_Tributos("").Value)
                        Texto.WriteElementString("", Replace(Format(CDbl(Rst_Tributos("").Value), ""), ",", "."))

                        Texto.WriteEndElement()
                        Texto.WriteEndElement()

                        Rst_Tributos.MoveNext()

                    End While

                End If

                Rst_Tributos.Close()
                Rst_Tributos = Nothing

            End If

            ' Closes the root element opened after WriteStartDocument.
            Texto.WriteEndElement()
            ' Close flushes and releases the file. It must happen before the file is reopened for
            ' reading below, otherwise the content may be incomplete or the file still locked.
            Texto.Close()

            ' The note recordset is closed only now, because the sections above read its fields up
            ' to the last one.
            Rst_Nota.Close()
            Rst_Nota = Nothing

            ' State 1 means open. The check avoids calling Close on a recordset that is already
            ' closed.
            If Rst_Lcto_Fiscal.State = 1 Then Rst_Lcto_Fiscal.Close()
            Rst_Lcto_Fiscal = Nothing

            Dim Str_XML_Produto As String = ""

            ' The finished file is read back as one string, so what is sent is exactly what was
            ' written to disk.
            Dim stReader As StreamReader = File.OpenText(My.Application.Info.DirectoryPath & "\XML_Mivorio_Tributario.xml")
            Str_XML_Produto = stReader.ReadToEnd()
            stReader.Close()


            Dim pXML_Produto As New System.Xml.XmlDocument

            ' Parsing checks that the written document is well formed. A malformed file raises an
            ' exception that goes to the Catch.
            pXML_Produto.LoadXml((Str_XML_Produto))

            Dim pRaiz_Produto As Xml.XmlNode
            pRaiz_Produto = pXML_Produto.DocumentElement


            ' The SOAP header carries the developer token held in CodTkWs and is attached to the
            ' proxy before the call.
            Dim Validacao_Produto As New dalroLor.nMivorioTributario.ValidationSoapHeader
            Validacao_Produto.DevToken = CodTkWs

            Dim Integrador_Mivorio_Produto As New dalroLor.nMivorioTributario.Integracao_Mivorio_Tributario
            Integrador_Mivorio_Produto.ValidationSoapHeaderValue = Validacao_Produto

            ' The endpoint comes from Ds_Endereco_WebService, which overrides the URL built into
            ' the proxy.
            Integrador_Mivorio_Produto.Url = Ds_Endereco_WebService

            Frm_Principal.st_Status.Text = "Enviando Processo: Nota(s) Fiscal de Entrada."

            Application.DoEvents()

            ' Sends the root element and receives a text reply. The reply's layout is read by
            ' position below.
            Arquivo_XML = Integrador_Mivorio_Produto.Lancamentos_Fiscal_Entradas(pRaiz_Produto)

            ' A reply starting with "0#" counts as success. Any other reply is passed in full to
            ' Trata_Erros.
            If Mid(Arquivo_XML, 1, 2) = "0#" Then

                If X_Exportacao_Unica = True Then
                    ' Characters 20 to 39 of the reply hold the value that is both shown here and
                    ' stored below.
                    MsgBox("Rotina executada com Sucesso: " & Mid(Arquivo_XML, 20, 20), vbInformation, My.Application.Info.Title)
                End If

                ' Only a numeric value is concatenated into the UPDATE, so a reply with text at
                ' that position leaves NUMLCTO unchanged.
                If IsNumeric(Mid(Arquivo_XML, 20, 20)) Then

                    Frm_Principal.st_Status.Text = "Aguarde atualizando nota(s) fiscal(is)."
                    CnBanco.Execute("Update Lancamentos_Fiscal Set NUMLCTO = " & Mid(Arquivo_XML, 20, 20) & " Where Cd_Lancamento = " & Cd_Lancamento)

                End If

            Else
                Call Procedures.Trata_Erros("Erro na Execução da Rotina : " & Arquivo_XML, "")
            End If

            Frm_Principal.st_Status.Text = ""


            Application.DoEvents()

            ' Ends the loading state begun by Loading_Inicia on the normal path.
            Call Loading_Fim(False)

        Catch Ex As Exception

            ' The writer may already be closed or in a failed state. Errors from closing it are
            ' ignored so that the original exception is the one reported.
            Try
                Texto.Close()
                Texto = Nothing

            Catch ex2 As Exception
            End Try

            ' The report includes the exception message, the name of this method, and any service
            ' reply received before the failure.
            Call Trata_Erros(Ex.Message & "Erro no Metodo: " & MethodBase.GetCurrentMethod().Name & vbCrLf & " Erro:" & Arquivo_XML, "")

        End Try

    End Sub

End Class
