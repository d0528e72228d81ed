/*
 * Keeps, in one shared instance, the database connection, signed-in user, running application and
 * granted permissions for the process. There are two ways to start it. A standalone start calls
 * StartAsApplication_Pripojeni, which recodes the command-line arguments, connects through
 * SpojeniDb and validates the result. It then calls StartAsApplication_Connect or
 * StartAsApplication_ConnectVB6 to load the user and application. A component start
 * (StartAsComponent) builds the connection info directly from a supplied connection string. Every
 * path ends in InicializacePridelenychOpravneni, which needs DbConnectionString,
 * RunningApplication and UserFenix already set.
 */
using Syvafen.Fenix.Opravneni;
using Syvafen.Fenix.SpolecneKlient;
using Syvafen.Fenix.SpolecneKlient.Data;
using Syvafen.Fenix.SpolecneKlient.Starter;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using static Syvafen.Fenix.SpolecneKlient.SpojeniDb;

namespace Syvafen.Fenix.OOU.Business
{
    public sealed class FenixClient
    {
        /// <summary>
        /// The private constructor means this is the only instance, so the static Instance and this
        /// refer to the same object throughout.
        /// </summary>
        public static FenixClient Instance { get; } = new FenixClient();

        public ConnectionInfo MainConnectionInfo { get; set; }
        public Aplikace RunningApplication { get; set; }
        public UzivatelFenix UserFenix { get; set; }
        /// <summary>
        /// Null until MainConnectionInfo has been assigned by one of the start methods.
        /// </summary>
        public string DbConnectionString => MainConnectionInfo?.ConnString;
        public OpravneniFxI PridelenaOpravneni { get; set; }

        /// <summary>
        /// Starts true, and only StartAsComponent sets it to false.
        /// </summary>
        public bool IsOouApplication { get; private set; } = true;
        public bool IsOouCalledFromLauncher { get; private set; }
        public string SessionName { get; private set; }
        public bool IsShowAlFromVB6 { get; private set; }
        public bool IsPrintAlFromVB6 { get; private set; }
        public double IcoMajitele { get; private set; }
        public string AppName { get; private set; }
        /// <summary>
        /// The path is computed once, when the singleton is created, so a process that keeps
        /// running keeps the name stamped at creation.
        /// </summary>
        public string LogFileName = "C:\\Temp\\OOU_" + DateTime.Now.ToString("yyyMMdd") + "_err.log";



        private FenixClient()
        {

        }

        /// <summary>
        /// Returns true only when PripojitFenix returned a connection that passed
        /// IsConnectionValid. The Connect methods rely on that result being stored in
        /// MainConnectionInfo.
        /// </summary>
        public bool StartAsApplication_Pripojeni(string[] args)
        {
            LogFile.LogToFile(FenixClient.Instance.LogFileName, "StartAsApplication_Pripojeni", true, true);
            MainConnectionInfo = this.PripojitFenix(args);
            return this.MainConnectionInfo != null;
        }

        /// <summary>
        /// Does nothing unless StartAsApplication_Pripojeni succeeded. The application is looked up
        /// by the fixed code "OOU".
        /// </summary>
        public void StartAsApplication_Connect()
        {
            if (this.MainConnectionInfo != null)
            {
                Connector.Connect(this.MainConnectionInfo);
                UserFenix = Connector.User;

                RunningApplication = Aplikace.DejAplikaci("OOU");
                this.InicializacePridelenychOpravneni();
            }
        }
        /// <summary>
        /// Same as StartAsApplication_Connect, but the application comes from AppName, which is
        /// only filled from the fifth command-line argument and stays null when fewer arguments
        /// were given.
        /// </summary>
        public void StartAsApplication_ConnectVB6()
        {
            LogFile.LogToFile(FenixClient.Instance.LogFileName, "FenixClient:StartAsApplication_ConnectVB6()", true, true);
            if (this.MainConnectionInfo != null)
            {
                Connector.Connect(this.MainConnectionInfo);
                UserFenix = Connector.User;

                RunningApplication = Aplikace.DejAplikaci(AppName);
                this.InicializacePridelenychOpravneni();
            }
        }

        /// <summary>
        /// Starts without any dialog. The built ConnectionInfo is marked as OK and verified by
        /// personal certificate, the same state IsConnectionValid demands. UserFenix is created
        /// first because its ID and admin flag feed IdUziv and TypUzivatele. The address returned
        /// through the ref argument is not used.
        /// </summary>
        public void StartAsComponent(string sqlConnStrVerified,string appName, string userName)
        {
            string odstranenyPomlckaAdresa = "";
            SpojeniDb.VerifyConnString(sqlConnStrVerified, ref odstranenyPomlckaAdresa, false);
            this.UserFenix = new UzivatelFenix(userName, sqlConnStrVerified);
            this.RunningApplication = Aplikace.DejAplikaci(appName);
            IsOouApplication = false;
            this.MainConnectionInfo = new ConnectionInfo();
            this.MainConnectionInfo.UzivatelOveren = SpojeniDb.EUzivatelOveren.OsobniCertifikat;
            this.MainConnectionInfo.ConnString = sqlConnStrVerified;
            this.MainConnectionInfo.FxUzivatel = userName;
            this.MainConnectionInfo.JeSpojeniOK = true;
            this.MainConnectionInfo.IdUziv = this.UserFenix.ID;
            this.MainConnectionInfo.TypUzivatele = UserFenix.JeAdmin ? SpojeniDb.ETypUzivatele.Administrator : SpojeniDb.ETypUzivatele.Klasicky;
            this.InicializacePridelenychOpravneni();
        }

        /// <summary>
        /// Copies the arguments one for one while recording the positional values. Position 1 is
        /// SessionName, position 2 sets the show or print flag, position 3 is IcoMajitele and
        /// position 4 is AppName. The flags are reset first so that a second call does not keep
        /// values from an earlier one.
        /// </summary>
        private ReadOnlyCollection<string> RecodeArguments_SetNamedPipesCmdStartFlag(ReadOnlyCollection<string> arguments)
        {
            LogFile.LogToFile(FenixClient.Instance.LogFileName, "RecodeArguments_SetNamedPipesCmdStartFlag:" + arguments.Count().ToString(), true, true);
            //Po spuštění z launcheru se musí rekódovat switch a zapnout flag pro Named Pipes
            IsOouCalledFromLauncher = false;
            IsShowAlFromVB6 = false;
            IsPrintAlFromVB6 = false;


            IList<string> list = new List<string>();
            string s = string.Empty;
            int i = 0;

            if (arguments != null)
            {
                foreach (var val in arguments)
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, "RecodeArguments_SetNamedPipesCmdStartFlag:(" + arguments[i].ToString() + ")", true, true);
                    switch (i)
                    {
                        // Position 0 is the switch; "-nppx" is rewritten to "-px" plus everything
                        // from the sixth character on, so "-nppx12345" becomes "-px12345".
                        case 0:
                            //Argument switch '-nppx' je zkrácená varianta '-namedPipesPortXXX'

                            if (val.StartsWith("-nppx"))
                            {
                                s = "-px";
                                // A bare "-nppx" has length 5, so it becomes just "-px".
                                if (val.Length >= 6)
                                {
                                    s = s + val.Substring(5);
                                }
                                this.IsOouCalledFromLauncher = true;
                            }
                            else
                            {
                                s = val;
                            }

                            break;
                        case 1:
                            //Přenos informace o SessionName pro další argumenty
                            FenixClient.Instance.SessionName = val;
                            //Informaci si zachovat i pro event handler
                            s = val;
                            break;
                        case 2:
                            // Only the exact values "EditaceAl" and "TiskAl" set a flag; any other
                            // value leaves both false.
                            if (val == "EditaceAl")
                            {
                                FenixClient.Instance.IsShowAlFromVB6 = true;
                            }
                            else
                            {
                                if (val == "TiskAl")
                                {
                                    FenixClient.Instance.IsPrintAlFromVB6 = true;
                                }
                            }
                                
                            
                            s = val;
                            break;
                        case 3:
                            s = val;
                            double i111;
                            // For example, "12345678" gives 12345678, while a non-numeric value
                            // such as "abc" stores 0.
                            if (double.TryParse(s, out i111) == true)
                            {
                                FenixClient.Instance.IcoMajitele = i111;
                            }
                            else
                            {
                                FenixClient.Instance.IcoMajitele = 0;
                            }
                            break;
                        case 4:
                            FenixClient.Instance.AppName = val;
                            s = val;
                            break;
                        default:
                            s = val;
                            break;
                    }

                    // Every argument is added, including unrecognised ones, so the result has as
                    // many entries as the input.
                    list.Add(s);
                    ++i;
                }

            }

            return new ReadOnlyCollection<string>(list);
        }



        private ConnectionInfo PripojitFenix(IList<string> args)
        {
            LogFile.LogToFile(FenixClient.Instance.LogFileName, "PripojitFenix", true, true);

            // The recoded list is installed as the process arguments before SpojeniDb is created
            // and asked to connect, either quietly or through a dialog.
            ReadOnlyCollection<string> args1 = new ReadOnlyCollection<string>(args);

            //nastaveni pracovnich args pro FX (recodovani '-nppx')
            CommandLine.SetProcessArguments(RecodeArguments_SetNamedPipesCmdStartFlag(args1));

            SpojeniDb sdb = new SpojeniDb();
            ConnectionInfo connection = sdb.PripojitQuietlyOrWithDialog();

            LogFile.LogToFile(FenixClient.Instance.LogFileName, "PripojitFenix", true, true);
            //kontrola ci se podarilo pripojit
            if (!this.IsConnectionValid(connection))
                return null;

            return connection;
        }
        /// <summary>
        /// Rejects a null connection, one not flagged as OK, and one verified in any way other than
        /// by personal certificate.
        /// </summary>
        private bool IsConnectionValid(ConnectionInfo connection)
        {
            var result = (connection != null && connection.JeSpojeniOK && connection.UzivatelOveren == SpojeniDb.EUzivatelOveren.OsobniCertifikat);
            LogFile.LogToFile(FenixClient.Instance.LogFileName, "IsConnectionValid:" + result.ToString(), true, true);
            return result;
        }
        /// <summary>
        /// Replaces any previous permission set with a fresh one. It throws if RunningApplication
        /// or UserFenix is still null, and any failure from Initialize reaches the caller.
        /// </summary>
        private void InicializacePridelenychOpravneni()
        {
            if (this.PridelenaOpravneni != null)
                this.PridelenaOpravneni = null;

            this.PridelenaOpravneni = new OpravneniFxI();

            try
            {
                this.PridelenaOpravneni.Initialize(this.DbConnectionString, this.RunningApplication.Zkratka, this.UserFenix.ID);
            }
            catch (Exception e)
            {
                throw e;
            }
        }
    }
}
