/*
 * Holds the file-level fields of a header, such as file type, date, sequence, layout, density and
 * reserved areas. DataGeracao and HoraGeracao have private setters and are recomputed from
 * DataDoArquivo through clsUtils each time that date is assigned, including from both value-taking
 * constructors. Aplicacao and IdentificaAno2000 start with fixed defaults and are virtual, so a
 * subclass can change them.
 */
using System;
using dalroLor_DDA.Utilidades;

namespace dalroLor_DDA.Layout.HeaderArquivo
{
    public class clsInformacaoDoArquivo
    {
        private int _TipoDoArquivo = 1; //remessa ou retorno
        /// <summary>
        /// This field is protected so subclasses can reach it, but writing it directly skips the
        /// refresh of DataGeracao and HoraGeracao.
        /// </summary>
        protected DateTime _DataDoArquivo;
        private string _DataGeracao = "";
        private string _HoraGeracao = "";
        private int _NrSequencia = 0;
        private int _LayoutArquivo = 0;
        private int _Densidade = 0;
        private string _Aplicacao = "CPG";
        private string _IdentificaAno2000 = "Y2K";
        private string _ControleCPG = "";
        private string _ReservadoBanco = "";
        private string _ReservadoEmpresa = "";
        private string _CNAB = "";
        /// <summary>
        /// Field initializers run before any constructor body, so util is ready when the
        /// constructors derive the date and time strings.
        /// </summary>
        private clsUtils util = new clsUtils();
        /// <summary>
        /// Leaves DataDoArquivo at DateTime's default. Because its setter never runs, DataGeracao
        /// and HoraGeracao stay empty strings.
        /// </summary>
        public clsInformacaoDoArquivo()
        {
        }

        public clsInformacaoDoArquivo(int tipoDoArquivo, DateTime dataDoArquivo, int layoutArquivo = 0
            , int densidade = 0, string reservadoBanco = "", string reservadoEmpresa = "", string cnab = "")
        {
            this.TipoDoArquivo = tipoDoArquivo;
            this.DataDoArquivo = dataDoArquivo;
            this.DataGeracao = util.extrairData(this.DataDoArquivo);
            this.HoraGeracao = util.extrairHora(this.DataDoArquivo);
            this.LayoutArquivo = layoutArquivo;
            this.Densidade = densidade;
            this.ReservadoBanco = reservadoBanco;
            this.ReservadoEmpresa = reservadoEmpresa;
            this.CNAB = cnab;
        }

        /// <summary>
        /// Carries over the type, date, layout, density, reserved areas and CNAB. NrSequencia,
        /// Aplicacao, IdentificaAno2000 and ControleCPG keep this object's initial values.
        /// </summary>
        public clsInformacaoDoArquivo(clsInformacaoDoArquivo infoarquivo)
        {
            this.TipoDoArquivo = infoarquivo.TipoDoArquivo;
            this.DataDoArquivo = infoarquivo.DataDoArquivo;
            this.DataGeracao = util.extrairData(this.DataDoArquivo);
            this.HoraGeracao = util.extrairHora(this.DataDoArquivo);
            this.LayoutArquivo = infoarquivo.LayoutArquivo;
            this.Densidade = infoarquivo.Densidade;
            this.ReservadoBanco = infoarquivo.ReservadoBanco;
            this.ReservadoEmpresa = infoarquivo.ReservadoEmpresa;
            this.CNAB = infoarquivo.CNAB;
        }

        public int TipoDoArquivo
        { get { return _TipoDoArquivo; } set { _TipoDoArquivo = value; } }
        /// <summary>
        /// The property is virtual, so an override that does not call this setter leaves the date
        /// and time strings behind while the date changes.
        /// </summary>
        public virtual DateTime DataDoArquivo
        {
            get { return _DataDoArquivo; }
            set { _DataDoArquivo = value; this.DataGeracao = util.extrairData(value);
                this.HoraGeracao = util.extrairHora(value);}
        }

        /// <summary>
        /// Private setters keep these two in step with DataDoArquivo; code outside the class can
        /// only read them.
        /// </summary>
        public string DataGeracao { get => _DataGeracao; private set => _DataGeracao = value; }
        public string HoraGeracao { get => _HoraGeracao; private set => _HoraGeracao = value; }
        public int NrSequencia { get => _NrSequencia; set => _NrSequencia = value; }
        public int LayoutArquivo { get => _LayoutArquivo; set => _LayoutArquivo = value; }
        public int Densidade { get => _Densidade; set => _Densidade = value; }
        public virtual string Aplicacao { get => _Aplicacao; set => _Aplicacao = value; }
        public virtual string IdentificaAno2000
        {
            get => _IdentificaAno2000;
            set => _IdentificaAno2000 = value;
        }
        public string ControleCPG { get => _ControleCPG; set => _ControleCPG = value; }
        public string ReservadoBanco { get => _ReservadoBanco; set => _ReservadoBanco = value; }
        public string ReservadoEmpresa { get => _ReservadoEmpresa; set => _ReservadoEmpresa = value; }
        public string CNAB { get => _CNAB; set => _CNAB = value; }




        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// An empty hook. disposing is true on the Dispose path and false on the finalizer path.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsInformacaoDoArquivo()
        {
            this.Dispose(false);
        }
    }
}
