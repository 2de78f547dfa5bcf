/*
 * Holds one record keyed by NrBanco, with a name, an active flag, CodigoISPB, an abbreviation and
 * a start-of-operation text, and can fill that record from a fixed table built into setBanco. A
 * caller can fill the record field by field through the optional-argument constructor. A caller
 * can also pass only a number to the one-argument constructor, which stores it and then runs
 * setBanco to overwrite all six properties from the matching case. setBanco passes its input
 * through util.formataNrBanco before matching, and a number with no matching case leaves every
 * property empty. Three of the setters send their value through util.RemoveAcentos, so stored text
 * can differ from the literal that was assigned.
 */
using System;

using dalroLor_DDA.Utilidades;

namespace dalroLor_DDA.ContaBancaria
{
    /// <summary>
    /// A plain mutable record with no validation. Any property can be reassigned after setBanco,
    /// and nothing keeps the six values consistent with each other once a caller edits one of them.
    /// setBanco is the only member that fills all six together from the built-in table, and it does
    /// so in a single pass with no partial outcome other than an exception thrown before the first
    /// write.
    /// </summary>
    public class clsBancosBacen
    {
        /// <summary>
        /// Each instance creates its own clsUtils, which three setters and setBanco use. Field
        /// initialisers run before any constructor body, so util is already set when the
        /// one-argument constructor calls setBanco and when the optional-argument constructor
        /// assigns the filtered properties.
        /// </summary>
        dalroLor_DDA.Utilidades.clsUtils util = new dalroLor_DDA.Utilidades.clsUtils();

        /// <summary>
        /// Every backing field starts as an empty string. A record made with the parameterless
        /// constructor therefore returns "" rather than null from every getter until something
        /// assigns a value.
        /// </summary>
        private String _NrBanco = "";
        /// <summary>
        /// Holds the result that util.RemoveAcentos returned in the NomeBanco setter, not the raw
        /// text passed in. Only that setter writes this field, so every path into it, including the
        /// constructors and setBanco, goes through the filter.
        /// </summary>
        private String _NomeBanco = "";
        /// <summary>
        /// For numbers found in the table, setBanco writes either "Sim" or "Não" here. For unknown
        /// numbers it writes "". As with the name, the stored form is whatever RemoveAcentos
        /// returned for the literal.
        /// </summary>
        private String _Ativo = "";
        /// <summary>
        /// Kept as text so that the leading zeros in the eight-character literals survive. For
        /// example, "04902979" converted to an integer would print as the seven-digit 4902979 and
        /// no longer match the original string.
        /// </summary>
        private String _CodigoISPB = "";
        private String _Abreviacao = "";
        /// <summary>
        /// Stored exactly as given, and the class never parses it. The setBanco literals put the
        /// day first without zero padding, and some have a first field above 12. Any parsing needs
        /// a day-month-year pattern that accepts single-digit fields, because a month-first pattern
        /// would reject those values.
        /// </summary>
        private String _DataInicioOperacao = "";

        /// <summary>
        /// NrBanco is the only virtual property. setBanco and both argument-taking constructors
        /// assign through this.NrBanco, so an override in a derived class sees every write,
        /// including the one setBanco makes from the matched case label.
        /// </summary>
        public virtual String NrBanco
        {
            get
            {
                return _NrBanco;
            }
            set
            {
                // No formatting is applied here, so a value such as "41" is kept as "41". Only
                // setBanco replaces it: with the case label when a case matches, or with "" when
                // none does.
                _NrBanco = value;
            }
        }

        public String NomeBanco
        {
            get
            {
                return _NomeBanco;
            }
            set
            {
                // The getter returns whatever util.RemoveAcentos produced. Reading NomeBanco right
                // after assigning a literal with accented letters may therefore not give back the
                // same string. Code that compares names should pass the other side of the
                // comparison through the same call.
                _NomeBanco = util.RemoveAcentos(value);
            }
        }

        public String Ativo
        {
            get
            {
                return _Ativo;
            }
            set
            {
                // Filtered like NomeBanco, and this matters for the inactive flag in particular.
                // The literal "Não" written by setBanco is stored as RemoveAcentos returns it, so
                // a caller testing for inactive records should compare against that filtered form
                // rather than against the raw literal.
                _Ativo = util.RemoveAcentos(value);
            }
        }

        public String CodigoISPB
        {
            get
            {
                return _CodigoISPB;
            }
            set
            {
                // Unlike the name fields, this value is stored unchanged. There is no length or
                // digit check, so a caller of the optional-argument constructor can put any text
                // here.
                _CodigoISPB = value;
            }
        }

        public String Abreviacao
        {
            get
            {
                return _Abreviacao;
            }
            set
            {
                // Filtered the same way as NomeBanco. Several abbreviation literals in setBanco
                // contain accented letters, so their stored form depends on what RemoveAcentos
                // returns.
                _Abreviacao = util.RemoveAcentos(value);
            }
        }

        public String DataInicioOperacao
        {
            get
            {
                return _DataInicioOperacao;
            }
            set
            {
                // Stored unchanged, and nothing in the class reads it back, so its format is
                // whatever the last writer used.
                _DataInicioOperacao = value;
            }
        }

        /// <summary>
        /// Leaves all six properties at their empty-string defaults. No table lookup happens.
        /// </summary>
        public clsBancosBacen()
        { }

        /// <summary>
        /// For a call with exactly one string argument, C# picks this overload over the
        /// optional-parameter one below, because a candidate that needs no default values filled in
        /// wins. So new clsBancosBacen("237") runs the table lookup, while passing a second
        /// argument selects the overload that only copies values.
        /// </summary>
        public clsBancosBacen(String nrbanco)
        {
            // NrBanco is stored first and then passed to setBanco, which calls ToString on it. A
            // null argument is therefore stored and then throws NullReferenceException at that
            // ToString call, so callers must pass a non-null number.
            this.NrBanco = nrbanco;

            // Every property is overwritten here. When a case matches, NrBanco becomes the case
            // label; when none does, all six become "". setBanco is virtual, so a derived override
            // runs at this point, before the derived class's own constructor body has run.
            setBanco(this.NrBanco);
        }

        /// <summary>
        /// Copies each argument into its property without consulting the table. A caller can
        /// therefore build a record for a number that setBanco does not know, or one whose name
        /// disagrees with the table. Omitted arguments default to "", and the name, flag and
        /// abbreviation pass through RemoveAcentos on the way in.
        /// </summary>
        public clsBancosBacen(String nrbanco, String nomebanco = "", String ativo = "", String codigoispb = "", String abreviacao = "", String dtiniciooperacao = "")
        {
            this.NrBanco = nrbanco;
            // The order of these assignments does not matter: each setter touches only its own
            // field, and none reads another property.
            this.NomeBanco = nomebanco;
            this.Ativo = ativo;
            this.CodigoISPB = codigoispb;
            this.Abreviacao = abreviacao;
            this.DataInicioOperacao = dtiniciooperacao;
        }

        /// <summary>
        /// Calls the overridable Dispose(bool) with true, then tells the runtime not to run this
        /// object's finalizer, so the cleanup path is not entered a second time. In this class
        /// Dispose(bool) is empty, so the visible effect is only the suppressed finalization.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// A hook for derived classes. disposing is true when the call comes from Dispose() and
        /// false when it comes from the finalizer. In the false case, other managed objects may
        /// already have been finalized and an override should not use them.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        { }

        /// <summary>
        /// Runs only if Dispose() was never called, since that call suppresses finalization. It
        /// passes false so an override knows it is running from finalization rather than from an
        /// explicit call.
        /// </summary>
        ~clsBancosBacen()
        {
            this.Dispose(false);
        }

        /// <summary>
        /// Replaces all six properties from a fixed table keyed by the formatted number. The
        /// parameter is typed object and shadows the NrBanco property: the switch uses the
        /// parameter, while the default branch reads the property. Calling this again on the same
        /// instance discards earlier values, and an unknown number erases a previously loaded
        /// record instead of keeping it.
        /// </summary>
        public virtual void setBanco(object NrBanco)
        {
            // The argument is turned into text with ToString and passed through
            // util.formataNrBanco. Only an exact, case-sensitive string match with a label selects
            // a record. For example, an int 237 becomes "237" before formatting, and if
            // formataNrBanco returned it unchanged, case "237" would fire. A null argument throws
            // here, before any property changes. C# rejects duplicate constant labels, so each
            // label maps to exactly one record.
            switch (util.formataNrBanco(NrBanco.ToString()))
            {
                // A matching case sets the six properties from literals. Trace for "654":
                // CodigoISPB takes its eight-character literal unchanged, Abreviacao and NomeBanco
                // go through RemoveAcentos, NrBanco becomes "654" whatever form the caller used,
                // Ativo becomes the filtered "Sim", and DataInicioOperacao keeps its text as
                // written.
                case "654":
                    this.CodigoISPB = "92874270";
                    this.Abreviacao = "A. J. Renner";
                    // Writing the label back makes NrBanco canonical. If the caller had stored a
                    // differently spelled number that formataNrBanco turned into "654", the
                    // property now holds "654". The write goes through the virtual setter, so a
                    // derived override sees it.
                    this.NrBanco = "654";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco A. J. Renner S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    // C# does not let control fall through from one non-empty case section to the
                    // next, so every break in this switch is required. Removing one stops the code
                    // from compiling; it does not merge two records.
                    break;
                case "246":
                    this.CodigoISPB = "28195667";
                    this.Abreviacao = "ABC - Brasil";
                    this.NrBanco = "246";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco ABC Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // Labels with leading zeros, such as "075", match only if formataNrBanco produces
                // those zeros too. The switch compares strings, not numbers, so a caller value of
                // "75" reaches this case only through that formatting step.
                case "075":
                    this.CodigoISPB = "03532415";
                    this.Abreviacao = "ABN Amro";
                    this.NrBanco = "075";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco ABN Amro S.A.";
                    this.DataInicioOperacao = "11/11/2005";
                    break;
                case "025":
                    this.CodigoISPB = "03323840";
                    this.Abreviacao = "Alfa";
                    this.NrBanco = "025";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Alfa S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "003":
                    this.CodigoISPB = "04902979";
                    // This abbreviation literal contains an accented letter, as does the name two
                    // lines below. The stored Abreviacao and NomeBanco are the RemoveAcentos
                    // results and may differ from the text written here, so a lookup by the
                    // literal abbreviation can miss.
                    this.Abreviacao = "Amazônia - BASA";
                    this.NrBanco = "003";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco da Amazônia S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "213":
                    this.CodigoISPB = "54403563";
                    this.Abreviacao = "Arbi";
                    this.NrBanco = "213";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Arbi S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // The order of cases in the switch has no effect on which one fires, because a
                // switch selects by value. A new entry can go anywhere in the list as long as its
                // label is not already used, and C# rejects the code if the label is a duplicate.
                case "019":
                    this.CodigoISPB = "09391857";
                    this.Abreviacao = "Azteca";
                    this.NrBanco = "019";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Azteca do Brasil S.A.";
                    this.DataInicioOperacao = "28/3/2008";
                    break;
                case "096":
                    this.CodigoISPB = "00997185";
                    this.Abreviacao = "Banco BMFBovespa";
                    this.NrBanco = "096";
                    this.Ativo = "Sim";
                    // A long name with several accented letters and a slash. The class sets no
                    // length limit, so the whole literal is stored after RemoveAcentos; any width
                    // limit would have to be enforced wherever the value is written out.
                    this.NomeBanco = "Banco BMFBovespa de Serviços de Liquidação e Custódia S/A";
                    this.DataInicioOperacao = "12/11/2004";
                    break;
                case "719":
                    this.CodigoISPB = "33884941";
                    this.Abreviacao = "Banif";
                    this.NrBanco = "719";
                    this.Ativo = "Sim";
                    // Parentheses and a hyphen inside the name reach RemoveAcentos like any other
                    // character. What is kept is decided by that method, not here.
                    this.NomeBanco = "Banif - Bco Internacional do Funchal (Brasil) S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "755":
                    this.CodigoISPB = "62073200";
                    this.Abreviacao = "Bank of America Merrill Lynch";
                    this.NrBanco = "755";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Bank of America Merrill Lynch Banco Múltiplo S.A.";
                    // The start text of this entry has a single-digit day and a single-digit
                    // month. Parsing it with a pattern that requires two digits per field fails,
                    // which is why the field stays text in this class.
                    this.DataInicioOperacao = "9/11/2007";
                    break;
                case "740":
                    this.CodigoISPB = "61146577";
                    this.Abreviacao = "Barclays";
                    this.NrBanco = "740";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Barclays S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "107":
                    this.CodigoISPB = "15114366";
                    this.Abreviacao = "BBM";
                    this.NrBanco = "107";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco BBM S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // Name literals in this table end in several different company-suffix spellings,
                // such as "S.A.", "S/A", "S. A." and "SA". Code that matches or groups by name
                // should not assume one spelling.
                case "250":
                    this.CodigoISPB = "50585090";
                    this.Abreviacao = "BCV";
                    this.NrBanco = "250";
                    this.Ativo = "Sim";
                    this.NomeBanco = "BCV - Banco de Crédito e Varejo S/A";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "078":
                    this.CodigoISPB = "34111187";
                    this.Abreviacao = "BI BES - Espirito Santo";
                    this.NrBanco = "078";
                    this.Ativo = "Sim";
                    this.NomeBanco = "BES Investimento do Brasil S.A - Banco de Investimento";
                    // A label below 100 with its leading zero, like every label under 100 in this
                    // switch. Input formatting must produce exactly three characters for any of
                    // these cases to be reachable.
                    this.DataInicioOperacao = "31/7/2008";
                    break;
                case "018":
                    this.CodigoISPB = "57839805";
                    this.Abreviacao = "BM Tricury";
                    this.NrBanco = "018";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Tricury S.A.";
                    this.DataInicioOperacao = "5/8/2013";
                    break;
                case "318":
                    this.CodigoISPB = "61186680";
                    this.Abreviacao = "BMG";
                    this.NrBanco = "318";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco BMG S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "004":
                    this.CodigoISPB = "07237373";
                    this.Abreviacao = "BNB";
                    this.NrBanco = "004";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco do Nordeste do Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "752":
                    this.CodigoISPB = "01522368";
                    this.Abreviacao = "BNP Paribas Brasil";
                    this.NrBanco = "752";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco BNP Paribas Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "017":
                    this.CodigoISPB = "42272526";
                    this.Abreviacao = "BNY Mellon";
                    this.NrBanco = "017";
                    this.Ativo = "Sim";
                    this.NomeBanco = "BNY Mellon Banco S.A.";
                    this.DataInicioOperacao = "19/11/2012";
                    break;
                // Both the abbreviation and the name here carry an accented letter, so both stored
                // values depend on RemoveAcentos. CodigoISPB on the line above is copied as is.
                case "248":
                    this.CodigoISPB = "33485541";
                    this.Abreviacao = "Boavista Interatlântico";
                    this.NrBanco = "248";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Boavista Interatlântico S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "218":
                    this.CodigoISPB = "71027866";
                    this.Abreviacao = "Bonsucesso";
                    this.NrBanco = "218";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bonsucesso S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "069":
                    this.CodigoISPB = "61033106";
                    this.Abreviacao = "BPN Brasil";
                    this.NrBanco = "069";
                    this.Ativo = "Sim";
                    this.NomeBanco = "BPN Brasil Banco Múltiplo S.A.";
                    this.DataInicioOperacao = "18/11/2005";
                    break;
                case "065":
                    this.CodigoISPB = "48795256";
                    this.Abreviacao = "Bracce";
                    this.NrBanco = "065";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bracce S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "063":
                    this.CodigoISPB = "04184779";
                    this.Abreviacao = "Bradescard";
                    this.NrBanco = "063";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bradescard S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // As with every matching case, all six properties are replaced, so any value a
                // caller set earlier through a property or the optional-argument constructor is
                // lost after setBanco finds this number.
                case "237":
                    this.CodigoISPB = "60746948";
                    this.Abreviacao = "Bradesco";
                    this.NrBanco = "237";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bradesco S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "036":
                    this.CodigoISPB = "06271464";
                    this.Abreviacao = "Bradesco BBI";
                    this.NrBanco = "036";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bradesco BBI S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "122":
                    this.CodigoISPB = "33147315";
                    this.Abreviacao = "Bradesco BERJ";
                    this.NrBanco = "122";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bradesco BERJ S.A.";
                    this.DataInicioOperacao = "8/11/2011";
                    break;
                case "204":
                    this.CodigoISPB = "59438325";
                    this.Abreviacao = "Bradesco Cartões";
                    this.NrBanco = "204";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bradesco Cartões S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "394":
                    this.CodigoISPB = "07207996";
                    this.Abreviacao = "Bradesco Financiamentos";
                    this.NrBanco = "394";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Bradesco Financiamentos S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "001":
                    this.CodigoISPB = "00000000";
                    this.Abreviacao = "Brasil";
                    this.NrBanco = "001";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco do Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "125":
                    this.CodigoISPB = "45246410";
                    this.Abreviacao = "Brasil Plural";
                    this.NrBanco = "125";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Brasil Plural S.A. Banco Múltiplo";
                    this.DataInicioOperacao = "19/11/2012";
                    break;
                case "070":
                    this.CodigoISPB = "00000208";
                    this.Abreviacao = "BRB - Bco. Brasília";
                    this.NrBanco = "070";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco de Brasília S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "208":
                    this.CodigoISPB = "30306294";
                    this.Abreviacao = "BTG Pactual";
                    this.NrBanco = "208";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco BTG Pactual S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "263":
                    this.CodigoISPB = "33349358";
                    this.Abreviacao = "Cacique";
                    this.NrBanco = "263";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Cacique S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // The name literal here has an accented letter while the abbreviation is shortened
                // with a dot. Each field is filtered on its own, so neither one is derived from
                // the other.
                case "104":
                    this.CodigoISPB = "00360305";
                    this.Abreviacao = "Caixa Econ. Federal";
                    this.NrBanco = "104";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Caixa Econômica Federal";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "473":
                    this.CodigoISPB = "33466988";
                    this.Abreviacao = "Caixa Geral - Brasil";
                    this.NrBanco = "473";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Caixa Geral - Brasil S.A.";
                    this.DataInicioOperacao = "31/3/2009";
                    break;
                case "412":
                    this.CodigoISPB = "15173776";
                    this.Abreviacao = "Capital";
                    this.NrBanco = "412";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Capital S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "040":
                    this.CodigoISPB = "03609817";
                    this.Abreviacao = "Cargill";
                    this.NrBanco = "040";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Cargill S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "114":
                    this.CodigoISPB = "05790149";
                    this.Abreviacao = "CC Cecoopes";
                    this.NrBanco = "114";
                    this.Ativo = "Sim";
                    // One of the longest name literals in the table. It is kept whole, since no
                    // setter trims or truncates.
                    this.NomeBanco = "Central das Cooperativas de Economia e Crédito Mútuo do Estado do Espírito Santo";
                    this.DataInicioOperacao = "27/10/2011";
                    break;
                case "085":
                    this.CodigoISPB = "05463212";
                    this.Abreviacao = "CC Cecred";
                    this.NrBanco = "085";
                    this.Ativo = "Sim";
                    // Abbreviations in this group start with a shared prefix, but nothing in the
                    // class reads or groups by it. Selection depends only on the label in the case
                    // line.
                    this.NomeBanco = "Cooperativa Central de Crédito Urbano - Cecred";
                    this.DataInicioOperacao = "17/5/2010";
                    break;
                case "097":
                    this.CodigoISPB = "04632856";
                    this.Abreviacao = "CC Centralcredi";
                    this.NrBanco = "097";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Cooperativa Central de Crédito Noroeste Brasileiro Ltda - CentralCredi";
                    this.DataInicioOperacao = "8/2/2011";
                    break;
                case "098":
                    this.CodigoISPB = "78157146";
                    this.Abreviacao = "CC Credialiança";
                    this.NrBanco = "098";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Credialiança Cooperativa de Crédito Rural";
                    this.DataInicioOperacao = "18/1/2011";
                    break;
                case "010":
                    this.CodigoISPB = "81723108";
                    this.Abreviacao = "CC Credicoamo";
                    this.NrBanco = "010";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Credicoamo Crédito Rural Cooperativa";
                    this.DataInicioOperacao = "10/12/2012";
                    break;
                case "089":
                    this.CodigoISPB = "62109566";
                    this.Abreviacao = "CC Região da Mogiana";
                    this.NrBanco = "089";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Cooperativa de Crédito Rural da Região da Mogiana";
                    this.DataInicioOperacao = "30/8/2010";
                    break;
                case "112":
                    this.CodigoISPB = "04243780";
                    this.Abreviacao = "CC Unicred Brasil Central";
                    this.NrBanco = "112";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Central das Cooperativas de Crédito do Brasil Central";
                    this.DataInicioOperacao = "28/11/2011";
                    break;
                case "091":
                    this.CodigoISPB = "01634601";
                    this.Abreviacao = "CC Unicred Central RS";
                    this.NrBanco = "091";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Central de Cooperativas de Economia e Crédito Mútuo do Est RS - Unicred";
                    this.DataInicioOperacao = "22/11/2010";
                    break;
                case "087":
                    this.CodigoISPB = "00543968";
                    this.Abreviacao = "CC Unicred Central Santa Catarina";
                    this.NrBanco = "087";
                    this.Ativo = "Sim";
                    // The name literal ends with an abbreviated suffix and no period, and it is
                    // stored as written apart from the RemoveAcentos step.
                    this.NomeBanco = "Cooperativa Central de Economia e Crédito Mútuo das Unicreds do Estado de SC Ltd";
                    this.DataInicioOperacao = "14/6/2010";
                    break;
                case "090":
                    this.CodigoISPB = "73085573";
                    this.Abreviacao = "CC Unicred Central SP";
                    this.NrBanco = "090";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Cooperativa Central de Crédito do Estado de São Paulo Ltda. - Unicred Central SP";
                    this.DataInicioOperacao = "1/9/2010";
                    break;
                case "136":
                    this.CodigoISPB = "00315557";
                    this.Abreviacao = "CC Unicred do Brasil";
                    this.NrBanco = "136";
                    this.Ativo = "Sim";
                    // This name contains a typographic apostrophe and a long dash as well as
                    // accented letters. All of them reach RemoveAcentos, and which characters
                    // survive is decided inside that method.
                    this.NomeBanco = "Confederação Nacional das Cooperativas Centrais Unicred’s – Unicred do Brasil";
                    this.DataInicioOperacao = "28/7/2014";
                    break;
                case "099":
                    this.CodigoISPB = "03046391";
                    this.Abreviacao = "CC Uniprime Central";
                    this.NrBanco = "099";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Uniprime Central – Central Interestadual de Cooperativas de Crédito Ltda.";
                    this.DataInicioOperacao = "11/1/2011";
                    break;
                case "084":
                    this.CodigoISPB = "02398976";
                    this.Abreviacao = "CC Uniprime Norte do Paraná";
                    this.NrBanco = "084";
                    this.Ativo = "Sim";
                    // The name literal itself ends with three dots, so the stored NomeBanco ends
                    // the same way and shows as cut off wherever it is displayed.
                    this.NomeBanco = "Uniprime Norte do Paraná - Coop. de Econ e Crédito Mútuo dos Medicos,...";
                    this.DataInicioOperacao = "24/11/2009";
                    break;
                case "266":
                    this.CodigoISPB = "33132044";
                    this.Abreviacao = "Cédula";
                    this.NrBanco = "266";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Cédula S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "739":
                    this.CodigoISPB = "00558456";
                    this.Abreviacao = "Cetelem";
                    this.NrBanco = "739";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Cetelem S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "083":
                    this.CodigoISPB = "10690848";
                    this.Abreviacao = "China Brasil";
                    this.NrBanco = "083";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco da China Brasil S.A.";
                    this.DataInicioOperacao = "14/7/2009";
                    break;
                case "233":
                    this.CodigoISPB = "62421979";
                    this.Abreviacao = "Cifra";
                    this.NrBanco = "233";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Cifra S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "477":
                    this.CodigoISPB = "33042953";
                    // The abbreviations here and in the next case look alike but are different
                    // strings. The class uses abbreviations only as output, and it offers no
                    // reverse lookup from an abbreviation or name to a number.
                    this.Abreviacao = "Citibank N. A.";
                    this.NrBanco = "477";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Citibank N.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "745":
                    this.CodigoISPB = "33479023";
                    this.Abreviacao = "Citibank S. A.";
                    this.NrBanco = "745";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Citibank S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "241":
                    this.CodigoISPB = "31597552";
                    this.Abreviacao = "Clássico";
                    this.NrBanco = "241";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Clássico S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "756":
                    this.CodigoISPB = "02038232";
                    this.Abreviacao = "Cooperativo Brasil";
                    this.NrBanco = "756";
                    this.Ativo = "Sim";
                    // A slash inside the name and a hyphenated suffix are passed to RemoveAcentos
                    // with the rest of the text, as for every other name.
                    this.NomeBanco = "Banco Cooperativo do Brasil S/A - Bancoob";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "222":
                    this.CodigoISPB = "75647891";
                    this.Abreviacao = "Credit Agrícole Brasil";
                    this.NrBanco = "222";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Credit Agrícole Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "505":
                    this.CodigoISPB = "32062580";
                    this.Abreviacao = "Credit Suisse";
                    this.NrBanco = "505";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Credit Suisse (Brasil) S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "707":
                    this.CodigoISPB = "62232889";
                    this.Abreviacao = "Daycoval";
                    this.NrBanco = "707";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Daycoval S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "487":
                    this.CodigoISPB = "62331228";
                    this.Abreviacao = "Deutsche Bank";
                    this.NrBanco = "487";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Deutsche Bank S.A. - Banco Alemão";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // Abbreviations in this run share a leading marker, but grouping by that marker is
                // left to callers. The switch knows only the label.
                case "021":
                    this.CodigoISPB = "28127603";
                    this.Abreviacao = "Est. ES - Banestes";
                    this.NrBanco = "021";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banestes S.A. Banco do Estado do Espírito Santo";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "037":
                    this.CodigoISPB = "04913711";
                    this.Abreviacao = "Est. PA - Banpará";
                    this.NrBanco = "037";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco do Estado do Pará S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "041":
                    this.CodigoISPB = "92702067";
                    this.Abreviacao = "Est. RS - Banrisul";
                    this.NrBanco = "041";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco do Estado do Rio Grande do Sul S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "047":
                    this.CodigoISPB = "13009717";
                    this.Abreviacao = "Est. SE - Banese";
                    this.NrBanco = "047";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco do Estado de Sergipe S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "265":
                    this.CodigoISPB = "33644196";
                    this.Abreviacao = "Fator";
                    this.NrBanco = "265";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Fator S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "224":
                    this.CodigoISPB = "58616418";
                    this.Abreviacao = "Fibra";
                    this.NrBanco = "224";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Fibra S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "626":
                    this.CodigoISPB = "61348538";
                    this.Abreviacao = "Ficsa";
                    this.NrBanco = "626";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Ficsa S. A.";
                    // Like most entries, this one uses the start text that recurs across much of
                    // the table. Many records can share the same DataInicioOperacao, so that field
                    // does not identify a record.
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "121":
                    this.CodigoISPB = "10664513";
                    this.Abreviacao = "Gerador";
                    this.NrBanco = "121";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Gerador S.A.";
                    this.DataInicioOperacao = "4/4/2012";
                    break;
                case "612":
                    this.CodigoISPB = "31880826";
                    this.Abreviacao = "Guanabara";
                    this.NrBanco = "612";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Guanabara S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "062":
                    this.CodigoISPB = "03012230";
                    this.Abreviacao = "Hipercard";
                    this.NrBanco = "062";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Hipercard Banco Múltiplo S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "399":
                    this.CodigoISPB = "01701201";
                    this.Abreviacao = "HSBC Bank";
                    this.NrBanco = "399";
                    this.Ativo = "Sim";
                    // The name literal spells its multi-part suffix without accents, so
                    // RemoveAcentos has nothing to change there. The stored name can still differ
                    // from the literal only if that method alters other characters.
                    this.NomeBanco = "HSBC Bank Brasil S. A. - Banco Multiplo";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "132":
                    this.CodigoISPB = "17453575";
                    this.Abreviacao = "ICBC do Brasil";
                    this.NrBanco = "132";
                    this.Ativo = "Sim";
                    this.NomeBanco = "ICBC do Brasil Banco Múltiplo S.A.";
                    this.DataInicioOperacao = "26/9/2013";
                    break;
                case "604":
                    this.CodigoISPB = "31895683";
                    this.Abreviacao = "Indl. do Brasil";
                    this.NrBanco = "604";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Industrial do Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "320":
                    this.CodigoISPB = "07450604";
                    this.Abreviacao = "Indl. e Coml.";
                    this.NrBanco = "320";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Industrial e Comercial S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "653":
                    this.CodigoISPB = "61024352";
                    this.Abreviacao = "Indusval";
                    this.NrBanco = "653";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Indusval S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "492":
                    this.CodigoISPB = "49336860";
                    this.Abreviacao = "ING Bank";
                    this.NrBanco = "492";
                    this.Ativo = "Sim";
                    this.NomeBanco = "ING Bank N.V.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "630":
                    this.CodigoISPB = "58497702";
                    this.Abreviacao = "Intercap";
                    this.NrBanco = "630";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Intercap S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "077":
                    this.CodigoISPB = "00416968";
                    this.Abreviacao = "Intermedium";
                    this.NrBanco = "077";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Intermedium S.A.";
                    this.DataInicioOperacao = "15/8/2008";
                    break;
                case "249":
                    this.CodigoISPB = "61182408";
                    this.Abreviacao = "Investcred";
                    this.NrBanco = "249";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Investcred Unibanco S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "184":
                    this.CodigoISPB = "17298092";
                    // The abbreviation has an accented letter while CodigoISPB, NrBanco and
                    // DataInicioOperacao on the surrounding lines are copied without filtering.
                    // Only Abreviacao, Ativo and NomeBanco are run through RemoveAcentos in each
                    // case.
                    this.Abreviacao = "Itaú BBA";
                    this.NrBanco = "184";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Itaú BBA S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "341":
                    this.CodigoISPB = "60701190";
                    this.Abreviacao = "Itaú Unibanco";
                    this.NrBanco = "341";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Itaú Unibanco S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "652":
                    this.CodigoISPB = "60872504";
                    this.Abreviacao = "Itaú Unibanco Holding";
                    this.NrBanco = "652";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Itaú Unibanco Holding S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "376":
                    this.CodigoISPB = "33172537";
                    this.Abreviacao = "J. P. Morgan";
                    this.NrBanco = "376";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco J. P. Morgan S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "074":
                    this.CodigoISPB = "03017677";
                    this.Abreviacao = "J. Safra";
                    this.NrBanco = "074";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco J. Safra S.A.";
                    this.DataInicioOperacao = "26/8/2004";
                    break;
                case "217":
                    this.CodigoISPB = "91884981";
                    this.Abreviacao = "John Deere";
                    this.NrBanco = "217";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco John Deere S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "076":
                    this.CodigoISPB = "07656500";
                    this.Abreviacao = "KDB do Brasil";
                    this.NrBanco = "076";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco KDB do Brasil S.A.";
                    // This entry's start text differs from the common value used by most records.
                    // That is the only field that tells these records apart by time, and the class
                    // never compares it.
                    this.DataInicioOperacao = "10/4/2006";
                    break;
                case "757":
                    this.CodigoISPB = "02318507";
                    this.Abreviacao = "Keb do Brasil";
                    this.NrBanco = "757";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Keb do Brasil S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "600":
                    this.CodigoISPB = "59118133";
                    this.Abreviacao = "Luso Brasileiro";
                    this.NrBanco = "600";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Luso Brasileiro S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "243":
                    this.CodigoISPB = "33923798";
                    this.Abreviacao = "Máxima";
                    this.NrBanco = "243";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Máxima S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "389":
                    this.CodigoISPB = "17184037";
                    this.Abreviacao = "Mercantil do Brasil";
                    this.NrBanco = "389";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Mercantil do Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "370":
                    this.CodigoISPB = "61088183";
                    this.Abreviacao = "Mizuho";
                    this.NrBanco = "370";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Mizuho do Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "746":
                    this.CodigoISPB = "30723886";
                    this.Abreviacao = "Modal";
                    this.NrBanco = "746";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Modal S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "066":
                    this.CodigoISPB = "02801938";
                    this.Abreviacao = "Morgan Stanley";
                    this.NrBanco = "066";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Morgan Stanley S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "300":
                    this.CodigoISPB = "33042151";
                    this.Abreviacao = "Nacion Argentina";
                    this.NrBanco = "300";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco de la Nacion Argentina";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "753":
                    this.CodigoISPB = "74828799";
                    this.Abreviacao = "Novo Banco Continental";
                    this.NrBanco = "753";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Novo Banco Continental S.A. - Banco Múltiplo";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "212":
                    this.CodigoISPB = "92894922";
                    this.Abreviacao = "Original";
                    this.NrBanco = "212";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Original S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "079":
                    this.CodigoISPB = "09516419";
                    this.Abreviacao = "Original do Agronegócio";
                    this.NrBanco = "079";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Original do Agronegócio S.A.";
                    this.DataInicioOperacao = "25/7/2008";
                    break;
                case "623":
                    this.CodigoISPB = "59285411";
                    this.Abreviacao = "Pan";
                    this.NrBanco = "623";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Pan S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "254":
                    this.CodigoISPB = "14388334";
                    this.Abreviacao = "Paraná";
                    this.NrBanco = "254";
                    this.Ativo = "Sim";
                    // Here the abbreviation has an accent but the name does not. The filter runs
                    // on each field independently, so one field's accents have no effect on the
                    // other.
                    this.NomeBanco = "Parana Banco S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "611":
                    this.CodigoISPB = "61820817";
                    this.Abreviacao = "Paulista";
                    this.NrBanco = "611";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Paulista S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "613":
                    this.CodigoISPB = "60850229";
                    this.Abreviacao = "Pecúnia";
                    this.NrBanco = "613";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Pecúnia S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "094":
                    this.CodigoISPB = "11758741";
                    this.Abreviacao = "Petra";
                    this.NrBanco = "094";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Petra S.A.";
                    this.DataInicioOperacao = "23/8/2010";
                    break;
                case "643":
                    this.CodigoISPB = "62144175";
                    this.Abreviacao = "Pine";
                    this.NrBanco = "643";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Pine S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "735":
                    this.CodigoISPB = "00253448";
                    this.Abreviacao = "Pottencial";
                    this.NrBanco = "735";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Pottencial S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "495":
                    this.CodigoISPB = "44189447";
                    this.Abreviacao = "Província B. Aires";
                    this.NrBanco = "495";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco de La Provincia de Buenos Aires";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "747":
                    this.CodigoISPB = "01023570";
                    this.Abreviacao = "Rabobank";
                    this.NrBanco = "747";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Rabobank International Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "088":
                    this.CodigoISPB = "11476673";
                    this.Abreviacao = "Randon";
                    this.NrBanco = "088";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Randon S.A.";
                    this.DataInicioOperacao = "20/7/2010";
                    break;
                case "633":
                    this.CodigoISPB = "68900810";
                    this.Abreviacao = "Rendimento";
                    this.NrBanco = "633";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Rendimento S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "494":
                    this.CodigoISPB = "51938876";
                    this.Abreviacao = "Rep. Or. Uruguay";
                    this.NrBanco = "494";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco de La Republica Oriental del Uruguay";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "741":
                    this.CodigoISPB = "00517645";
                    this.Abreviacao = "Ribeirão Preto";
                    this.NrBanco = "741";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Ribeirão Preto S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "120":
                    this.CodigoISPB = "33603457";
                    this.Abreviacao = "Rodobens";
                    this.NrBanco = "120";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Rodobens SA";
                    this.DataInicioOperacao = "6/2/2012";
                    break;
                case "422":
                    this.CodigoISPB = "58160789";
                    this.Abreviacao = "Safra";
                    this.NrBanco = "422";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Safra S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                // Another label with a leading zero. A caller passing the bare number 33 as an int
                // gets "33" from ToString, and this case is reached only if formataNrBanco turns
                // that into "033".
                case "033":
                    this.CodigoISPB = "90400888";
                    this.Abreviacao = "Santander";
                    this.NrBanco = "033";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Santander (Brasil) S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "092":
                    this.CodigoISPB = "12865507";
                    this.Abreviacao = "SCFI Brickell";
                    this.NrBanco = "092";
                    this.Ativo = "Sim";
                    // This name uses a different word order and suffix placement from most
                    // entries, which shows that NomeBanco follows no single pattern. Parse it only
                    // as free text.
                    this.NomeBanco = "Brickell S.A. Crédito, Financiamento e Investimento";
                    this.DataInicioOperacao = "1/7/2010";
                    break;
                case "751":
                    this.CodigoISPB = "29030467";
                    this.Abreviacao = "Scotiabank Brasil";
                    this.NrBanco = "751";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Scotiabank Brasil S.A. Banco Múltiplo";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "743":
                    this.CodigoISPB = "00795423";
                    this.Abreviacao = "Semear";
                    this.NrBanco = "743";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Semear S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "748":
                    this.CodigoISPB = "01181521";
                    this.Abreviacao = "Sicredi";
                    this.NrBanco = "748";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Cooperativo Sicredi S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "366":
                    this.CodigoISPB = "61533584";
                    this.Abreviacao = "Société Générale";
                    this.NrBanco = "366";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Société Générale Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "637":
                    this.CodigoISPB = "60889128";
                    this.Abreviacao = "Sofisa";
                    this.NrBanco = "637";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Sofisa S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "464":
                    this.CodigoISPB = "60518222";
                    this.Abreviacao = "Sumitomo Mitsui";
                    this.NrBanco = "464";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Sumitomo Mitsui Brasileiro S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "456":
                    this.CodigoISPB = "60498557";
                    this.Abreviacao = "Tokyo - Mitsubishi UFJ";
                    this.NrBanco = "456";
                    this.Ativo = "Sim";
                    // A hyphen joins two words inside the name. As with every name, the filter
                    // decides what is kept, and no other processing is applied.
                    this.NomeBanco = "Banco de Tokyo-Mitsubishi UFJ Brasil S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "082":
                    this.CodigoISPB = "07679404";
                    this.Abreviacao = "Topazio";
                    this.NrBanco = "082";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Topazio S.A.";
                    this.DataInicioOperacao = "12/6/2009";
                    break;
                case "634":
                    this.CodigoISPB = "17351180";
                    this.Abreviacao = "Triângulo";
                    this.NrBanco = "634";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Triângulo S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "655":
                    this.CodigoISPB = "59588111";
                    this.Abreviacao = "Votorantim";
                    this.NrBanco = "655";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Votorantim S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "610":
                    this.CodigoISPB = "78626983";
                    this.Abreviacao = "VR";
                    this.NrBanco = "610";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco VR S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "119":
                    this.CodigoISPB = "13720915";
                    this.Abreviacao = "Western Union";
                    this.NrBanco = "119";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Western Union do Brasil SA";
                    this.DataInicioOperacao = "10/10/2011";
                    break;
                // The last case that writes "Sim". Every case from here to the default branch
                // writes "Não" instead, while filling the other five properties the same way.
                case "124":
                    this.CodigoISPB = "15357060";
                    this.Abreviacao = "Woori Bank";
                    this.NrBanco = "124";
                    this.Ativo = "Sim";
                    this.NomeBanco = "Banco Woori Bank do Brasil S.A.";
                    this.DataInicioOperacao = "9/8/2012";
                    break;
                // This is the first case that sets Ativo to "Não". Numbers in this block still
                // resolve to a full record, so a lookup fills the name and the other fields for an
                // inactive number too. Callers that must refuse inactive entries have to test
                // Ativo themselves, because setBanco gives no other sign.
                case "641":
                    this.CodigoISPB = "33870163";
                    this.Abreviacao = "Alvorada";
                    this.NrBanco = "641";
                    // "Não" contains an accented letter, so the stored Ativo is the RemoveAcentos
                    // result. A check such as Ativo == "Não" can be false even for this case,
                    // depending on what that method returns.
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco Alvorada S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "024":
                    this.CodigoISPB = "10866788";
                    this.Abreviacao = "Bandepe";
                    this.NrBanco = "024";
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco Bandepe S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "081":
                    this.CodigoISPB = "10264663";
                    this.Abreviacao = "BBN Banco Brasileiro de Negócios";
                    this.NrBanco = "081";
                    this.Ativo = "Não";
                    this.NomeBanco = "BBN Banco Brasileiro de Negocios S.A.";
                    this.DataInicioOperacao = "24/10/2008";
                    break;
                case "095":
                    this.CodigoISPB = "11703662";
                    this.Abreviacao = "BCam Confidence";
                    this.NrBanco = "095";
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco Confidence de Câmbio S.A.";
                    this.DataInicioOperacao = "22/6/2010";
                    break;
                case "126":
                    this.CodigoISPB = "13220493";
                    this.Abreviacao = "BI BR Partners";
                    this.NrBanco = "126";
                    this.Ativo = "Não";
                    this.NomeBanco = "BR Partners Banco de Investimento S.A.";
                    this.DataInicioOperacao = "4/1/2013";
                    break;
                case "118":
                    this.CodigoISPB = "11932017";
                    this.Abreviacao = "BI Standard Chartered";
                    this.NrBanco = "118";
                    this.Ativo = "Não";
                    this.NomeBanco = "Standard Chartered Bank (Brasil) S.A. Banco de Investimento";
                    this.DataInicioOperacao = "26/9/2011";
                    break;
                case "129":
                    this.CodigoISPB = "18520834";
                    this.Abreviacao = "BI UBS Brasil";
                    this.NrBanco = "129";
                    this.Ativo = "Não";
                    this.NomeBanco = "UBS Brasil Banco de Investimento S.A.";
                    this.DataInicioOperacao = "12/3/2014";
                    break;
                case "064":
                    this.CodigoISPB = "04332281";
                    this.Abreviacao = "BM Goldman Sachs";
                    this.NrBanco = "064";
                    this.Ativo = "Não";
                    this.NomeBanco = "Goldman Sachs do Brasil Banco Múltiplo S. A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "712":
                    this.CodigoISPB = "78632767";
                    this.Abreviacao = "BM Ourinvest";
                    this.NrBanco = "712";
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco Ourinvest S.A.";
                    this.DataInicioOperacao = "28/1/2014";
                    break;
                // Labels below 100 appear in both the "Sim" and the "Não" blocks, so a number's
                // range says nothing about its active flag. Only the Ativo value that setBanco
                // writes tells the two apart.
                case "007":
                    this.CodigoISPB = "33657248";
                    this.Abreviacao = "BNDES";
                    this.NrBanco = "007";
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco Nacional de Desenvolvimento Econômico e Social BNDES";
                    this.DataInicioOperacao = "30/6/2014";
                    break;
                case "016":
                    this.CodigoISPB = "04715685";
                    this.Abreviacao = "CC Sicoob Creditran";
                    this.NrBanco = "016";
                    this.Ativo = "Não";
                    // The name literal is abbreviated with dots and carries accented letters. It
                    // is stored after filtering like every other name.
                    this.NomeBanco = "Coop de Créd. Mútuo dos Despachantes de Trânsito de SC e Rio Grande do Sul";
                    this.DataInicioOperacao = "8/5/2012";
                    break;
                case "134":
                    this.CodigoISPB = "33862244";
                    this.Abreviacao = "DTVM BGC Liquidez";
                    this.NrBanco = "134";
                    this.Ativo = "Não";
                    this.NomeBanco = "BGC Liquidez Distribuidora de Títulos e Valores Mobiliários Ltda.";
                    this.DataInicioOperacao = "28/7/2014";
                    break;
                case "111":
                    this.CodigoISPB = "36113876";
                    this.Abreviacao = "DTVM Oliveira Trust";
                    this.NrBanco = "111";
                    this.Ativo = "Não";
                    this.NomeBanco = "Oliveira Trust Distribuidora de Títulos e Valores Mobiliários S.A.";
                    this.DataInicioOperacao = "24/3/2011";
                    break;
                case "101":
                    this.CodigoISPB = "62287735";
                    this.Abreviacao = "DTVM Renascença";
                    this.NrBanco = "101";
                    this.Ativo = "Não";
                    this.NomeBanco = "Renascença Distribuidora de Títulos e Valores Mobiliários Ltda.";
                    this.DataInicioOperacao = "22/4/2010";
                    break;
                case "029":
                    this.CodigoISPB = "33885724";
                    this.Abreviacao = "Itaú BMG Consignado";
                    this.NrBanco = "029";
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco Itaú BMG Consignado S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "479":
                    this.CodigoISPB = "60394079";
                    this.Abreviacao = "ItauBank";
                    this.NrBanco = "479";
                    this.Ativo = "Não";
                    this.NomeBanco = "Banco ItauBank S.A.";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "488":
                    this.CodigoISPB = "46518205";
                    this.Abreviacao = "JP Morgan Chase Bank";
                    this.NrBanco = "488";
                    this.Ativo = "Não";
                    this.NomeBanco = "JPMorgan Chase Bank, National Association";
                    this.DataInicioOperacao = "22/4/2002";
                    break;
                case "014":
                    this.CodigoISPB = "09274232";
                    this.Abreviacao = "Natixis Brasil";
                    this.NrBanco = "014";
                    this.Ativo = "Não";
                    this.NomeBanco = "Natixis Brasil S.A. Banco Múltiplo";
                    this.DataInicioOperacao = "8/8/2008";
                    break;
                case "117":
                    this.CodigoISPB = "92856905";
                    this.Abreviacao = "SC Advanced";
                    this.NrBanco = "117";
                    this.Ativo = "Não";
                    // Entries in this block use several abbreviation prefixes for different kinds
                    // of institution. The class treats them all alike, and only Ativo and the
                    // literals differ between cases.
                    this.NomeBanco = "Advanced Corretora de Câmbio Ltda.";
                    this.DataInicioOperacao = "3/10/2011";
                    break;
                case "080":
                    this.CodigoISPB = "73622748";
                    this.Abreviacao = "SC BT Associados";
                    this.NrBanco = "080";
                    this.Ativo = "Não";
                    this.NomeBanco = "BT Associados Corretora de Câmbio Ltda";
                    this.DataInicioOperacao = "18/11/2010";
                    break;
                case "127":
                    this.CodigoISPB = "09512542";
                    this.Abreviacao = "SC Codepe";
                    this.NrBanco = "127";
                    this.Ativo = "Não";
                    this.NomeBanco = "Codepe - Corretora de Valores S.A.";
                    this.DataInicioOperacao = "9/11/2012";
                    break;
                case "060":
                    this.CodigoISPB = "04913129";
                    this.Abreviacao = "SC Confidence";
                    this.NrBanco = "060";
                    this.Ativo = "Não";
                    this.NomeBanco = "Confidence Corretora de Câmbio S.A.";
                    this.DataInicioOperacao = "21/9/2010";
                    break;
                case "011":
                    this.CodigoISPB = "61809182";
                    this.Abreviacao = "SC Credit Suisse HG";
                    this.NrBanco = "011";
                    this.Ativo = "Não";
                    this.NomeBanco = "Credit Suisse Hedging-Griffo Corretora de Valores S.A.";
                    this.DataInicioOperacao = "28/6/2011";
                    break;
                case "113":
                    this.CodigoISPB = "61723847";
                    this.Abreviacao = "SC Magliano";
                    this.NrBanco = "113";
                    this.Ativo = "Não";
                    this.NomeBanco = "Magliano S.A. Corretora de Cambio e Valores Mobiliarios";
                    this.DataInicioOperacao = "28/11/2011";
                    break;
                case "137":
                    this.CodigoISPB = "12586596";
                    this.Abreviacao = "SC Multimoney";
                    this.NrBanco = "137";
                    this.Ativo = "Não";
                    this.NomeBanco = "Multimoney Corretora de Câmbio Ltda";
                    this.DataInicioOperacao = "26/11/2014";
                    break;
                case "100":
                    this.CodigoISPB = "00806535";
                    this.Abreviacao = "SC Planner";
                    this.NrBanco = "100";
                    this.Ativo = "Não";
                    this.NomeBanco = "Planner Corretora de Valores S.A.";
                    this.DataInicioOperacao = "27/4/2011";
                    break;
                case "013":
                    this.CodigoISPB = "17352220";
                    this.Abreviacao = "SC Senso";
                    this.NrBanco = "013";
                    this.Ativo = "Não";
                    this.NomeBanco = "Senso Corretora de Câmbio e Valores Mobiliários S.A.";
                    this.DataInicioOperacao = "27/9/2010";
                    break;
                // This label sits in the inactive block like its neighbours. Its position in the
                // list matters only for reading the code, since matching is by value.
                case "901":
                    this.CodigoISPB = "61787776";
                    this.Abreviacao = "SC Souza Barros";
                    this.NrBanco = "901";
                    this.Ativo = "Não";
                    this.NomeBanco = "Corretora Souza Barros Câmbio e Títulos S.A.";
                    this.DataInicioOperacao = "31/3/2010";
                    break;
                case "131":
                    this.CodigoISPB = "61747085";
                    this.Abreviacao = "SC Tullett Prebon";
                    this.NrBanco = "131";
                    this.Ativo = "Não";
                    this.NomeBanco = "Tullett Prebon Brasil S.A. Corretora de Valores e Câmbio";
                    this.DataInicioOperacao = "15/7/2013";
                    break;
                case "138":
                    this.CodigoISPB = "10853017";
                    this.Abreviacao = "SC Turmalina";
                    this.NrBanco = "138";
                    this.Ativo = "Não";
                    this.NomeBanco = "Turmalina Corretora de Cambio S.A.";
                    this.DataInicioOperacao = "14/7/2014";
                    break;
                case "015":
                    this.CodigoISPB = "02819125";
                    this.Abreviacao = "SC UBS Brasil";
                    this.NrBanco = "015";
                    this.Ativo = "Não";
                    this.NomeBanco = "UBS Brasil Corretora de Câmbio, Títulos e Valores Mobiliários S.A.";
                    this.DataInicioOperacao = "15/3/2011";
                    break;
                case "102":
                    this.CodigoISPB = "02332886";
                    this.Abreviacao = "SC XP Investimentos";
                    this.NrBanco = "102";
                    this.Ativo = "Não";
                    this.NomeBanco = "XP Investimentos Corretora de Câmbio Títulos e Valores Mobiliários S.A.";
                    this.DataInicioOperacao = "22/11/2011";
                    break;
                case "123":
                    this.CodigoISPB = "13660104";
                    this.Abreviacao = "SCFI Agiplan";
                    this.NrBanco = "123";
                    this.Ativo = "Não";
                    this.NomeBanco = "Agiplan Financeira S.A. - Crédito, Financiamento e Investimento";
                    this.DataInicioOperacao = "23/10/2012";
                    break;
                case "130":
                    this.CodigoISPB = "09313766";
                    this.Abreviacao = "SCFI Caruana";
                    this.NrBanco = "130";
                    this.Ativo = "Não";
                    this.NomeBanco = "Caruana S.A. Sociedade de Crédito, Financiamento e Investimento";
                    this.DataInicioOperacao = "12/8/2013";
                    break;
                case "105":
                    this.CodigoISPB = "07652226";
                    this.Abreviacao = "SCFI LECCA";
                    this.NrBanco = "105";
                    this.Ativo = "Não";
                    this.NomeBanco = "Lecca Crédito, Financiamento e Investimento S/A";
                    this.DataInicioOperacao = "27/12/2011";
                    break;
                case "108":
                    this.CodigoISPB = "01800019";
                    this.Abreviacao = "SCFI Portocred";
                    this.NrBanco = "108";
                    this.Ativo = "Não";
                    this.NomeBanco = "PortoCred S.A. Crédito, Financiamento e Investimento";
                    this.DataInicioOperacao = "3/11/2011";
                    break;
                // The last case before the fallback. Adding an entry after it, or anywhere else,
                // needs all six assignments and a break, or the record is left partly filled with
                // values from an earlier lookup on the same instance.
                case "093":
                    this.CodigoISPB = "07945233";
                    this.Abreviacao = "SCM Pólocred";
                    this.NrBanco = "093";
                    this.Ativo = "Não";
                    this.NomeBanco = "Pólocred Sociedade de Crédito ao Microempreendedor e à Empresa de Pequeno Porte";
                    this.DataInicioOperacao = "9/11/2010";
                    break;
                // Reached when the formatted input matches no label, including when formataNrBanco
                // returns "" or any text outside the table. All six properties end as "", NrBanco
                // included, so a caller can detect an unknown number by finding an empty NrBanco
                // or NomeBanco after setBanco.
                default:
                    this.NrBanco = util.formataNrBanco(this.NrBanco.ToString());
                    this.CodigoISPB = "";
                    this.Abreviacao = "";
                    this.NrBanco = "";
                    this.Ativo = "";
                    this.NomeBanco = "";
                    this.DataInicioOperacao = "";
                    break;
            }
        }
    }
}
