/*
 * Holds the request data as plain strings and lets XmlSerializer write it out as an EnvNfe root
 * element in no namespace. Callers set the public properties and then serialize the object. Each
 * property only stores into, and returns from, its own private backing field. The element names in
 * the output come from the property names, not the field names. No member parses, checks, formats
 * or computes anything, so numbers, dates and rates reach the XML exactly as set. Repeating slots,
 * such as duplicates 1 to 6 and items 1 to 8, are separate properties linked only by the index in
 * their names.
 */
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin.Resources.Class
{
    /// <summary>
    /// No element name is given, so the root takes the class name and is written as EnvNfe. The
    /// empty Namespace places it in no namespace. IsNullable=false stops the serializer from
    /// writing a root marked with xsi:nil.
    /// </summary>
    [XmlRoot(Namespace="", IsNullable=false)]
    public class EnvNfe
    {

        /// <summary>
        /// The serializer builds the output from the public properties further down, so each
        /// element is named after the property that wraps a field, never after the field. For
        /// example, usuarioField comes out as Usuario. Every field starts as null until its
        /// property is set.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string usuarioField;

        /// <summary>
        /// This is the backing store for Senha. The text is kept exactly as given and is written as
        /// its own element beside Usuario, in the same document.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string passField;

        /// <summary>
        /// This field is read and written only through CnpjPrefeitura. The field and property names
        /// do not match, so search by the property name when tracing where this value is set.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string prfField;

        /// <summary>
        /// This field is wrapped by CnpjPrestador, not by a property named after the field. Tracing
        /// one value: setting CnpjPrestador to "123" stores "123" here, and it serializes as
        /// &lt;CnpjPrestador&gt;123&lt;/CnpjPrestador&gt;.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string usrField;

        /// <summary>
        /// This field is wrapped by Numero. The name gives no hint of that, so follow the property
        /// when a change touches this value.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string ctrField;

        /// <summary>
        /// This field is wrapped by CnpjTomador, while the similarly named cnpjnField below backs
        /// RazaoSocial. Swapping the two in a getter or setter would write the RazaoSocial text
        /// into the CnpjTomador element.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string cnpjField;

        /// <summary>
        /// This is the backing store for RazaoSocial. It is separate from cnpjField, and the two
        /// are never linked or compared in this class.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string cnpjnField;

        /// <summary>
        /// ieField and imField back InscricaoEstadualTomador and InscricaoMunicipalTomador
        /// respectively. Each is an independent string that may be left null.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string ieField;

        [XmlElement(DataType="xsd:string")]
        private string imField;

        /// <summary>
        /// lgrField through cepField hold the address parts behind Endereco, EndNumero,
        /// EndComplemento, EndBairro, EndEstado and EndCep. They are kept one string per part, and
        /// the class does nothing to join or split them.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string lgrField;

        [XmlElement(DataType="xsd:string")]
        private string numField;

        [XmlElement(DataType="xsd:string")]
        private string cplField;

        [XmlElement(DataType="xsd:string")]
        private string baiField;

        [XmlElement(DataType="xsd:string")]
        private string estField;

        [XmlElement(DataType="xsd:string")]
        private string cepField;

        /// <summary>
        /// fonField and mailField back FoneTomador and EmailTomador. Neither is checked for format.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string fonField;

        [XmlElement(DataType="xsd:string")]
        private string mailField;

        /// <summary>
        /// This field backs DataEmissao. It stores the date as text, so the date format sent is
        /// whatever the caller wrote.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string datField;

        /// <summary>
        /// f1n, f1d and f1v through f6n, f6d and f6v make up six duplicate slots. Each slot holds a
        /// number, a due date and a value. The slots are independent fields, so nothing here
        /// requires slot 2 to be filled only after slot 1.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string f1nField;

        [XmlElement(DataType="xsd:string")]
        private string f1dField;

        [XmlElement(DataType="xsd:string")]
        private string f1vField;

        [XmlElement(DataType="xsd:string")]
        private string f2nField;

        [XmlElement(DataType="xsd:string")]
        private string f2dField;

        [XmlElement(DataType="xsd:string")]
        private string f2vField;

        [XmlElement(DataType="xsd:string")]
        private string f3nField;

        [XmlElement(DataType="xsd:string")]
        private string f3dField;

        [XmlElement(DataType="xsd:string")]
        private string f3vField;

        [XmlElement(DataType="xsd:string")]
        private string f4nField;

        [XmlElement(DataType="xsd:string")]
        private string f4dField;

        [XmlElement(DataType="xsd:string")]
        private string f4vField;

        [XmlElement(DataType="xsd:string")]
        private string f5nField;

        [XmlElement(DataType="xsd:string")]
        private string f5dField;

        [XmlElement(DataType="xsd:string")]
        private string f5vField;

        [XmlElement(DataType="xsd:string")]
        private string f6nField;

        [XmlElement(DataType="xsd:string")]
        private string f6dField;

        [XmlElement(DataType="xsd:string")]
        private string f6vField;

        /// <summary>
        /// item1Field to item3Field, aliq1Field to aliq3Field and val1Field to val3Field form three
        /// parallel slots matched by index. They continue at index 4 in the fields further down.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string item1Field;

        [XmlElement(DataType="xsd:string")]
        private string item2Field;

        [XmlElement(DataType="xsd:string")]
        private string item3Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq1Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq2Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq3Field;

        [XmlElement(DataType="xsd:string")]
        private string val1Field;

        [XmlElement(DataType="xsd:string")]
        private string val2Field;

        [XmlElement(DataType="xsd:string")]
        private string val3Field;

        /// <summary>
        /// This field backs CodCidadeLocalidade. The code is kept as text, so leading zeros survive
        /// unchanged.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string locField;

        /// <summary>
        /// This field backs ImpostoRetido. It is a string rather than a bool, so the exact text the
        /// receiver expects must be supplied by the caller.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string retField;

        /// <summary>
        /// This field backs DescricaoServico, which holds free text. When the text is written, XML
        /// special characters such as &amp; and &lt; are escaped by the writer, so callers pass the
        /// raw text.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string txtField;

        /// <summary>
        /// valField backs ValorServico, and valtribField backs ValorParaTributacao. Neither is
        /// derived from the other or from any discount field.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string valField;

        [XmlElement(DataType="xsd:string")]
        private string valtribField;

        /// <summary>
        /// issField and issretField back ValorIss and ValorIssRetido. Each holds whatever amount
        /// text it was given.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string issField;

        [XmlElement(DataType="xsd:string")]
        private string issretField;

        /// <summary>
        /// desciField and descoField back DescontoIncondicional and DescontoOutros. They are not
        /// subtracted from any value inside this class.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string desciField;

        [XmlElement(DataType="xsd:string")]
        private string descoField;

        /// <summary>
        /// These five base fields pair by tax name with the rate fields and the value fields that
        /// follow. Each tax is a triple, for example binss, ainss and inss.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string binssField;

        [XmlElement(DataType="xsd:string")]
        private string birrfField;

        [XmlElement(DataType="xsd:string")]
        private string bcsllField;

        [XmlElement(DataType="xsd:string")]
        private string bpisField;

        [XmlElement(DataType="xsd:string")]
        private string bcofinsField;

        /// <summary>
        /// These are the rate fields for the five taxes. Like every other field they are text, so
        /// the scale and decimal separator depend on what the caller writes.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string ainssField;

        [XmlElement(DataType="xsd:string")]
        private string airrfField;

        [XmlElement(DataType="xsd:string")]
        private string acsllField;

        [XmlElement(DataType="xsd:string")]
        private string apisField;

        [XmlElement(DataType="xsd:string")]
        private string acofinsField;

        /// <summary>
        /// These are the amount fields for the five taxes. No code fills them from the base and
        /// rate fields, so each amount holds only what was last set.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string inssField;

        [XmlElement(DataType="xsd:string")]
        private string irrfField;

        [XmlElement(DataType="xsd:string")]
        private string csllField;

        [XmlElement(DataType="xsd:string")]
        private string pisField;

        [XmlElement(DataType="xsd:string")]
        private string cofinsField;

        /// <summary>
        /// item4Field to item8Field continue the item slots that started with item1Field, but their
        /// properties sit after the tax block rather than next to ItemListaServico3.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string item4Field;

        [XmlElement(DataType="xsd:string")]
        private string item5Field;

        [XmlElement(DataType="xsd:string")]
        private string item6Field;

        [XmlElement(DataType="xsd:string")]
        private string item7Field;

        [XmlElement(DataType="xsd:string")]
        private string item8Field;

        /// <summary>
        /// aliq4Field to aliq8Field continue the rate slots. Their properties are named
        /// AliquotaItemN, not AliquotaN as for slots 1 to 3, so element names differ between the
        /// two ranges.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string aliq4Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq5Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq6Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq7Field;

        [XmlElement(DataType="xsd:string")]
        private string aliq8Field;

        /// <summary>
        /// val4Field to val8Field continue the value slots for items 4 to 8. They are exposed as
        /// Valor4 to Valor8.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string val4Field;

        [XmlElement(DataType="xsd:string")]
        private string val5Field;

        [XmlElement(DataType="xsd:string")]
        private string val6Field;

        [XmlElement(DataType="xsd:string")]
        private string val7Field;

        [XmlElement(DataType="xsd:string")]
        private string val8Field;

        /// <summary>
        /// iteser1 to iteser8, alqser1 to alqser8 and valser1 to valser8 form a second set of eight
        /// parallel slots. They are exposed as ItemListServicoOpN, AliquotaOpN and ValorOpN.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string iteser1Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser2Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser3Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser4Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser5Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser6Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser7Field;

        [XmlElement(DataType="xsd:string")]
        private string iteser8Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser1Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser2Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser3Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser4Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser5Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser6Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser7Field;

        [XmlElement(DataType="xsd:string")]
        private string alqser8Field;

        [XmlElement(DataType="xsd:string")]
        private string valser1Field;

        [XmlElement(DataType="xsd:string")]
        private string valser2Field;

        [XmlElement(DataType="xsd:string")]
        private string valser3Field;

        [XmlElement(DataType="xsd:string")]
        private string valser4Field;

        [XmlElement(DataType="xsd:string")]
        private string valser5Field;

        [XmlElement(DataType="xsd:string")]
        private string valser6Field;

        [XmlElement(DataType="xsd:string")]
        private string valser7Field;

        [XmlElement(DataType="xsd:string")]
        private string valser8Field;

        /// <summary>
        /// This field backs NomePaisEstrangeiro. It is an ordinary optional string, left out of the
        /// output when null.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string paisestField;

        /// <summary>
        /// ssrecbrField, ssanexoField and ssdtiniField back ReceitaBruta, TabelaSimplesEmpresa and
        /// DataInicioAtividades. They are the last elements the class declares.
        /// </summary>
        [XmlElement(DataType="xsd:string")]
        private string ssrecbrField;

        [XmlElement(DataType="xsd:string")]
        private string ssanexoField;

        [XmlElement(DataType="xsd:string")]
        private string ssdtiniField;

        /// <summary>
        /// This is a plain pass-through, and every property below follows the same pattern. The
        /// getter returns the last value set, or null before any set. When the value is null,
        /// XmlSerializer omits the Usuario element, while an empty string writes an empty
        /// &lt;Usuario /&gt; element.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Usuario
        {
            get
            {
                return this.usuarioField;
            }
            set
            {
                this.usuarioField = value;
            }
        }

        /// <summary>
        /// The setter stores the text unchanged in passField. The getter returns it as stored.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Senha
        {
            get
            {
                return this.passField;
            }
            set
            {
                this.passField = value;
            }
        }

        /// <summary>
        /// This property reads and writes prfField. The element written is CnpjPrefeitura.
        /// </summary>
        [XmlElement(DataType="string")]
        public string CnpjPrefeitura
        {
            get
            {
                return this.prfField;
            }
            set
            {
                this.prfField = value;
            }
        }

        /// <summary>
        /// This property reads and writes usrField. Punctuation in the number is kept exactly as
        /// given, so "1.2/3" and "123" produce different element text.
        /// </summary>
        [XmlElement(DataType="string")]
        public string CnpjPrestador
        {
            get
            {
                return this.usrField;
            }
            set
            {
                this.usrField = value;
            }
        }

        /// <summary>
        /// This property reads and writes ctrField. Because it is a string, leading zeros are kept:
        /// "00012" is written as 00012, where an integer property would drop them.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Numero
        {
            get
            {
                return this.ctrField;
            }
            set
            {
                this.ctrField = value;
            }
        }

        /// <summary>
        /// This property stores the text as given in cnpjField. No digit check or formatting
        /// happens here.
        /// </summary>
        [XmlElement(DataType="string")]
        public string CnpjTomador
        {
            get
            {
                return this.cnpjField;
            }
            set
            {
                this.cnpjField = value;
            }
        }

        /// <summary>
        /// The value is stored in cnpjnField. Despite that field's name, this element carries the
        /// RazaoSocial text.
        /// </summary>
        [XmlElement(DataType="string")]
        public string RazaoSocial
        {
            get
            {
                return this.cnpjnField;
            }
            set
            {
                this.cnpjnField = value;
            }
        }

        /// <summary>
        /// This is optional. A null value leaves the InscricaoEstadualTomador element out of the
        /// output entirely.
        /// </summary>
        [XmlElement(DataType="string")]
        public string InscricaoEstadualTomador
        {
            get
            {
                return this.ieField;
            }
            set
            {
                this.ieField = value;
            }
        }

        /// <summary>
        /// This is optional in the same way. It is independent of InscricaoEstadualTomador, so
        /// either, both or neither may be set.
        /// </summary>
        [XmlElement(DataType="string")]
        public string InscricaoMunicipalTomador
        {
            get
            {
                return this.imField;
            }
            set
            {
                this.imField = value;
            }
        }

        /// <summary>
        /// The street part is stored alone in lgrField. Number, complement and district go in the
        /// EndNumero, EndComplemento and EndBairro properties that follow.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Endereco
        {
            get
            {
                return this.lgrField;
            }
            set
            {
                this.lgrField = value;
            }
        }

        /// <summary>
        /// This is text, not a number. Values like "12A" are kept as they are.
        /// </summary>
        [XmlElement(DataType="string")]
        public string EndNumero
        {
            get
            {
                return this.numField;
            }
            set
            {
                this.numField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string EndComplemento
        {
            get
            {
                return this.cplField;
            }
            set
            {
                this.cplField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string EndBairro
        {
            get
            {
                return this.baiField;
            }
            set
            {
                this.baiField = value;
            }
        }

        /// <summary>
        /// This stores the text in estField with no check against a list of values.
        /// </summary>
        [XmlElement(DataType="string")]
        public string EndEstado
        {
            get
            {
                return this.estField;
            }
            set
            {
                this.estField = value;
            }
        }

        /// <summary>
        /// This is kept as typed. "12345-678" and "12345678" are written differently, so the caller
        /// picks the form.
        /// </summary>
        [XmlElement(DataType="string")]
        public string EndCep
        {
            get
            {
                return this.cepField;
            }
            set
            {
                this.cepField = value;
            }
        }

        /// <summary>
        /// This stores the phone text unchanged in fonField.
        /// </summary>
        [XmlElement(DataType="string")]
        public string FoneTomador
        {
            get
            {
                return this.fonField;
            }
            set
            {
                this.fonField = value;
            }
        }

        /// <summary>
        /// This stores the address text unchanged in mailField. A null value omits the element.
        /// </summary>
        [XmlElement(DataType="string")]
        public string EmailTomador
        {
            get
            {
                return this.mailField;
            }
            set
            {
                this.mailField = value;
            }
        }

        /// <summary>
        /// This is the date as a string. The serializer writes it verbatim, so a value set as "2/3"
        /// is sent as 2/3, with no date conversion or culture applied.
        /// </summary>
        [XmlElement(DataType="string")]
        public string DataEmissao
        {
            get
            {
                return this.datField;
            }
            set
            {
                this.datField = value;
            }
        }

        /// <summary>
        /// This is the first of six duplicate slots. To send two duplicates, fill slots 1 and 2 and
        /// leave 3 to 6 null so that their elements are omitted. Empty strings there would emit
        /// empty elements instead.
        /// </summary>
        [XmlElement(DataType="string")]
        public string NumeroDuplicata1
        {
            get
            {
                return this.f1nField;
            }
            set
            {
                this.f1nField = value;
            }
        }

        /// <summary>
        /// This is the due date for slot 1. Like DataEmissao it is plain text, and it is never
        /// compared with the issue date.
        /// </summary>
        [XmlElement(DataType="string")]
        public string DataDupVencimento1
        {
            get
            {
                return this.f1dField;
            }
            set
            {
                this.f1dField = value;
            }
        }

        /// <summary>
        /// This is the amount for slot 1. The six slot values are never summed or compared with
        /// ValorServico here.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ValorDuplicata1
        {
            get
            {
                return this.f1vField;
            }
            set
            {
                this.f1vField = value;
            }
        }

        /// <summary>
        /// This is slot 2, backed by f2nField. Its date and value follow as DataDupVencimento2 and
        /// ValorDuplicata2.
        /// </summary>
        [XmlElement(DataType="string")]
        public string NumeroDuplicata2
        {
            get
            {
                return this.f2nField;
            }
            set
            {
                this.f2nField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string DataDupVencimento2
        {
            get
            {
                return this.f2dField;
            }
            set
            {
                this.f2dField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorDuplicata2
        {
            get
            {
                return this.f2vField;
            }
            set
            {
                this.f2vField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string NumeroDuplicata3
        {
            get
            {
                return this.f3nField;
            }
            set
            {
                this.f3nField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string DataDupVencimento3
        {
            get
            {
                return this.f3dField;
            }
            set
            {
                this.f3dField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorDuplicata3
        {
            get
            {
                return this.f3vField;
            }
            set
            {
                this.f3vField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string NumeroDuplicata4
        {
            get
            {
                return this.f4nField;
            }
            set
            {
                this.f4nField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string DataDupVencimento4
        {
            get
            {
                return this.f4dField;
            }
            set
            {
                this.f4dField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorDuplicata4
        {
            get
            {
                return this.f4vField;
            }
            set
            {
                this.f4vField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string NumeroDuplicata5
        {
            get
            {
                return this.f5nField;
            }
            set
            {
                this.f5nField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string DataDupVencimento5
        {
            get
            {
                return this.f5dField;
            }
            set
            {
                this.f5dField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorDuplicata5
        {
            get
            {
                return this.f5vField;
            }
            set
            {
                this.f5vField = value;
            }
        }

        /// <summary>
        /// This is slot 6, the last duplicate slot. There is no seventh field, so a seventh
        /// duplicate has nowhere to go in this class.
        /// </summary>
        [XmlElement(DataType="string")]
        public string NumeroDuplicata6
        {
            get
            {
                return this.f6nField;
            }
            set
            {
                this.f6nField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string DataDupVencimento6
        {
            get
            {
                return this.f6dField;
            }
            set
            {
                this.f6dField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorDuplicata6
        {
            get
            {
                return this.f6vField;
            }
            set
            {
                this.f6vField = value;
            }
        }

        /// <summary>
        /// This is item slot 1. It pairs by index with Aliquota1 and Valor1, but only the caller
        /// keeps the three aligned.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ItemListaServico1
        {
            get
            {
                return this.item1Field;
            }
            set
            {
                this.item1Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListaServico2
        {
            get
            {
                return this.item2Field;
            }
            set
            {
                this.item2Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListaServico3
        {
            get
            {
                return this.item3Field;
            }
            set
            {
                this.item3Field = value;
            }
        }

        /// <summary>
        /// This is the rate for item slot 1, stored as text. Slots 1 to 3 use the AliquotaN names,
        /// and slots 4 to 8 use AliquotaItemN.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Aliquota1
        {
            get
            {
                return this.aliq1Field;
            }
            set
            {
                this.aliq1Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Aliquota2
        {
            get
            {
                return this.aliq2Field;
            }
            set
            {
                this.aliq2Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Aliquota3
        {
            get
            {
                return this.aliq3Field;
            }
            set
            {
                this.aliq3Field = value;
            }
        }

        /// <summary>
        /// This is the value for item slot 1. It is not multiplied by Aliquota1 or checked against
        /// it.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Valor1
        {
            get
            {
                return this.val1Field;
            }
            set
            {
                this.val1Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Valor2
        {
            get
            {
                return this.val2Field;
            }
            set
            {
                this.val2Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Valor3
        {
            get
            {
                return this.val3Field;
            }
            set
            {
                this.val3Field = value;
            }
        }

        /// <summary>
        /// This reads and writes locField. The code text is written exactly as set.
        /// </summary>
        [XmlElement(DataType="string")]
        public string CodCidadeLocalidade
        {
            get
            {
                return this.locField;
            }
            set
            {
                this.locField = value;
            }
        }

        /// <summary>
        /// This reads and writes retField. Because the property is a string, any text is accepted,
        /// and it is not linked to ValorIssRetido.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ImpostoRetido
        {
            get
            {
                return this.retField;
            }
            set
            {
                this.retField = value;
            }
        }

        /// <summary>
        /// This reads and writes txtField. Line breaks and special characters are passed through,
        /// and the XML writer escapes them where needed.
        /// </summary>
        [XmlElement(DataType="string")]
        public string DescricaoServico
        {
            get
            {
                return this.txtField;
            }
            set
            {
                this.txtField = value;
            }
        }

        /// <summary>
        /// This reads and writes valField. For example, a caller formatting 150 with a comma
        /// culture sends 150,00 and with a dot culture sends 150.00, since no conversion happens
        /// here.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ValorServico
        {
            get
            {
                return this.valField;
            }
            set
            {
                this.valField = value;
            }
        }

        /// <summary>
        /// This reads and writes valtribField. The class never derives it from ValorServico minus
        /// the discounts, so the caller supplies the final figure.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ValorParaTributacao
        {
            get
            {
                return this.valtribField;
            }
            set
            {
                this.valtribField = value;
            }
        }

        /// <summary>
        /// This reads and writes issField. It is never computed from ValorParaTributacao and a rate
        /// inside this class.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ValorIss
        {
            get
            {
                return this.issField;
            }
            set
            {
                this.issField = value;
            }
        }

        /// <summary>
        /// This reads and writes issretField. It is independent of ValorIss and of ImpostoRetido.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ValorIssRetido
        {
            get
            {
                return this.issretField;
            }
            set
            {
                this.issretField = value;
            }
        }

        /// <summary>
        /// This reads and writes desciField. Setting it has no effect on ValorServico or
        /// ValorParaTributacao.
        /// </summary>
        [XmlElement(DataType="string")]
        public string DescontoIncondicional
        {
            get
            {
                return this.desciField;
            }
            set
            {
                this.desciField = value;
            }
        }

        /// <summary>
        /// This reads and writes descoField, with the same independence from the value fields as
        /// DescontoIncondicional.
        /// </summary>
        [XmlElement(DataType="string")]
        public string DescontoOutros
        {
            get
            {
                return this.descoField;
            }
            set
            {
                this.descoField = value;
            }
        }

        /// <summary>
        /// This is the first of five base properties. BaseIrrf, BaseCsll, BasePis and BaseCofins
        /// follow in the same pattern.
        /// </summary>
        [XmlElement(DataType="string")]
        public string BaseInss
        {
            get
            {
                return this.binssField;
            }
            set
            {
                this.binssField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string BaseIrrf
        {
            get
            {
                return this.birrfField;
            }
            set
            {
                this.birrfField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string BaseCsll
        {
            get
            {
                return this.bcsllField;
            }
            set
            {
                this.bcsllField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string BasePis
        {
            get
            {
                return this.bpisField;
            }
            set
            {
                this.bpisField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string BaseCofins
        {
            get
            {
                return this.bcofinsField;
            }
            set
            {
                this.bcofinsField = value;
            }
        }

        /// <summary>
        /// This is the first of five rate properties paired with the bases above. Each holds text,
        /// with scale and separator set by the caller.
        /// </summary>
        [XmlElement(DataType="string")]
        public string AliquotaInss
        {
            get
            {
                return this.ainssField;
            }
            set
            {
                this.ainssField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaIrrf
        {
            get
            {
                return this.airrfField;
            }
            set
            {
                this.airrfField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaCsll
        {
            get
            {
                return this.acsllField;
            }
            set
            {
                this.acsllField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaPis
        {
            get
            {
                return this.apisField;
            }
            set
            {
                this.apisField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaCofins
        {
            get
            {
                return this.acofinsField;
            }
            set
            {
                this.acofinsField = value;
            }
        }

        /// <summary>
        /// The amount is never derived. If BaseInss changes from 1000.00 to 800.00, ValorInss still
        /// returns the last text set until the caller updates it.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ValorInss
        {
            get
            {
                return this.inssField;
            }
            set
            {
                this.inssField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorIrrf
        {
            get
            {
                return this.irrfField;
            }
            set
            {
                this.irrfField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorCsll
        {
            get
            {
                return this.csllField;
            }
            set
            {
                this.csllField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorPis
        {
            get
            {
                return this.pisField;
            }
            set
            {
                this.pisField = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ValorCofins
        {
            get
            {
                return this.cofinsField;
            }
            set
            {
                this.cofinsField = value;
            }
        }

        /// <summary>
        /// This continues the item slots at index 4. It pairs with AliquotaItem4 and Valor4, which
        /// appear further down.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ItemListaServico4
        {
            get
            {
                return this.item4Field;
            }
            set
            {
                this.item4Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListaServico5
        {
            get
            {
                return this.item5Field;
            }
            set
            {
                this.item5Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListaServico6
        {
            get
            {
                return this.item6Field;
            }
            set
            {
                this.item6Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListaServico7
        {
            get
            {
                return this.item7Field;
            }
            set
            {
                this.item7Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListaServico8
        {
            get
            {
                return this.item8Field;
            }
            set
            {
                this.item8Field = value;
            }
        }

        /// <summary>
        /// Rate properties resume here at item 4. They run through item 8.
        /// </summary>
        [XmlElement(DataType="string")]
        public string AliquotaItem4
        {
            get
            {
                return this.aliq4Field;
            }
            set
            {
                this.aliq4Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaItem5
        {
            get
            {
                return this.aliq5Field;
            }
            set
            {
                this.aliq5Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaItem6
        {
            get
            {
                return this.aliq6Field;
            }
            set
            {
                this.aliq6Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaItem7
        {
            get
            {
                return this.aliq7Field;
            }
            set
            {
                this.aliq7Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string AliquotaItem8
        {
            get
            {
                return this.aliq8Field;
            }
            set
            {
                this.aliq8Field = value;
            }
        }

        /// <summary>
        /// This is the value for item slot 4. Valor5 to Valor8 follow, each backed by its own
        /// valNField.
        /// </summary>
        [XmlElement(DataType="string")]
        public string Valor4
        {
            get
            {
                return this.val4Field;
            }
            set
            {
                this.val4Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Valor5
        {
            get
            {
                return this.val5Field;
            }
            set
            {
                this.val5Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Valor6
        {
            get
            {
                return this.val6Field;
            }
            set
            {
                this.val6Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Valor7
        {
            get
            {
                return this.val7Field;
            }
            set
            {
                this.val7Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string Valor8
        {
            get
            {
                return this.val8Field;
            }
            set
            {
                this.val8Field = value;
            }
        }

        /// <summary>
        /// This is the first of the Op slots. Note the element name is ItemListServicoOp1, spelled
        /// with "List", which differs from ItemListaServico1, so the two cannot be swapped by name.
        /// </summary>
        [XmlElement(DataType="string")]
        public string ItemListServicoOp1
        {
            get
            {
                return this.iteser1Field;
            }
            set
            {
                this.iteser1Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListServicoOp2
        {
            get
            {
                return this.iteser2Field;
            }
            set
            {
                this.iteser2Field = value;
            }
        }

        [XmlElement(DataType="string")]
        public string ItemListServicoOp3
        {
            get
            {
                return this.iteser3Field;
            }
            set
            {
                this.iteser3Field = value;
            }
        }

        /// <summary>
        /// From here on the properties carry no XmlElement attribute. XmlSerializer still writes a
        /// public read/write string property as an element named after the property, so the output
        /// takes the same shape as the attributed ones above.
        /// </summary>
        public string ItemListServicoOp4
        {
            get
            {
                return this.iteser4Field;
            }
            set
            {
                this.iteser4Field = value;
            }
        }

        public string ItemListServicoOp5
        {
            get
            {
                return this.iteser5Field;
            }
            set
            {
                this.iteser5Field = value;
            }
        }

        public string ItemListServicoOp6
        {
            get
            {
                return this.iteser6Field;
            }
            set
            {
                this.iteser6Field = value;
            }
        }

        public string ItemListServicoOp7
        {
            get
            {
                return this.iteser7Field;
            }
            set
            {
                this.iteser7Field = value;
            }
        }

        public string ItemListServicoOp8
        {
            get
            {
                return this.iteser8Field;
            }
            set
            {
                this.iteser8Field = value;
            }
        }

        /// <summary>
        /// This is the rate for Op slot 1, backed by alqser1Field. It is kept apart from Aliquota1
        /// and AliquotaItemN.
        /// </summary>
        public string AliquotaOp1
        {
            get
            {
                return this.alqser1Field;
            }
            set
            {
                this.alqser1Field = value;
            }
        }

        public string AliquotaOp2
        {
            get
            {
                return this.alqser2Field;
            }
            set
            {
                this.alqser2Field = value;
            }
        }

        public string AliquotaOp3
        {
            get
            {
                return this.alqser3Field;
            }
            set
            {
                this.alqser3Field = value;
            }
        }

        public string AliquotaOp4
        {
            get
            {
                return this.alqser4Field;
            }
            set
            {
                this.alqser4Field = value;
            }
        }

        public string AliquotaOp5
        {
            get
            {
                return this.alqser5Field;
            }
            set
            {
                this.alqser5Field = value;
            }
        }

        public string AliquotaOp6
        {
            get
            {
                return this.alqser6Field;
            }
            set
            {
                this.alqser6Field = value;
            }
        }

        public string AliquotaOp7
        {
            get
            {
                return this.alqser7Field;
            }
            set
            {
                this.alqser7Field = value;
            }
        }

        public string AliquotaOp8
        {
            get
            {
                return this.alqser8Field;
            }
            set
            {
                this.alqser8Field = value;
            }
        }

        /// <summary>
        /// This is the value for Op slot 1, backed by valser1Field. It is independent of Valor1 and
        /// ValorServico.
        /// </summary>
        public string ValorOp1
        {
            get
            {
                return this.valser1Field;
            }
            set
            {
                this.valser1Field = value;
            }
        }

        public string ValorOp2
        {
            get
            {
                return this.valser2Field;
            }
            set
            {
                this.valser2Field = value;
            }
        }

        public string ValorOp3
        {
            get
            {
                return this.valser3Field;
            }
            set
            {
                this.valser3Field = value;
            }
        }

        public string ValorOp4
        {
            get
            {
                return this.valser4Field;
            }
            set
            {
                this.valser4Field = value;
            }
        }

        public string ValorOp5
        {
            get
            {
                return this.valser5Field;
            }
            set
            {
                this.valser5Field = value;
            }
        }

        public string ValorOp6
        {
            get
            {
                return this.valser6Field;
            }
            set
            {
                this.valser6Field = value;
            }
        }

        public string ValorOp7
        {
            get
            {
                return this.valser7Field;
            }
            set
            {
                this.valser7Field = value;
            }
        }

        /// <summary>
        /// This is the last Op value slot. Like slots 1 to 7, it is omitted when null.
        /// </summary>
        public string ValorOp8
        {
            get
            {
                return this.valser8Field;
            }
            set
            {
                this.valser8Field = value;
            }
        }

        /// <summary>
        /// This reads and writes paisestField. It is optional and is not linked to the address
        /// properties.
        /// </summary>
        public string NomePaisEstrangeiro
        {
            get
            {
                return this.paisestField;
            }
            set
            {
                this.paisestField = value;
            }
        }

        /// <summary>
        /// This reads and writes ssrecbrField. It holds the amount as text, with no number
        /// formatting applied.
        /// </summary>
        public string ReceitaBruta
        {
            get
            {
                return this.ssrecbrField;
            }
            set
            {
                this.ssrecbrField = value;
            }
        }

        /// <summary>
        /// This reads and writes ssanexoField. Any text is accepted, with no check against a set of
        /// allowed values.
        /// </summary>
        public string TabelaSimplesEmpresa
        {
            get
            {
                return this.ssanexoField;
            }
            set
            {
                this.ssanexoField = value;
            }
        }

        /// <summary>
        /// This reads and writes ssdtiniField. The date text is written as given, with the same
        /// format responsibility on the caller as DataEmissao.
        /// </summary>
        public string DataInicioAtividades
        {
            get
            {
                return this.ssdtiniField;
            }
            set
            {
                this.ssdtiniField = value;
            }
        }
    }
}
