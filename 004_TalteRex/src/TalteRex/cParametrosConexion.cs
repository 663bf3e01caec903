/*
 * Mutable holder for database connection parameters: server, database, user, password, a UDL flag,
 * a database type, a timeout and a saversion value. The static Create method fills in only the
 * first four fields. The rest keep their defaults (false, null, 0 and 0) until they are set.
 */
using System.Data.SqlClient;

namespace TalteRex
{
   public class cParametrosConexion
    {
        private string _Server;
        private string _Db;
        private string _User;
        private string _Pass;
        private bool _UDL;
        private string _tipoDB;
        /// <summary>
        /// Holds whatever number is assigned; this class applies no unit or range.
        /// </summary>
        private int _conexTimeout;
        private int _saversion;
        public cParametrosConexion()
        {

        }
        public string server
        {
            get { return _Server; }
            set { _Server = value; }

        }

        public string db
        {
            get { return _Db; }
            set { _Db = value; }
        }
        public string user
        {
            get { return _User; }
            set { _User = value; }

        }
        public string pass
        {
            get { return _Pass; }
            set { _Pass = value; }

        }
        public bool udl
        {
            get { return _UDL; }
            set { _UDL = value; }
        }

        public string tipoDB
        {
            get { return _tipoDB; }
            set { _tipoDB = value; }
        }
        
        public int conexTimeout
        {
            get { return _conexTimeout; }

            set { _conexTimeout = value; }

        }
        public int saversion
        {
            get { return _saversion; }

            set { _saversion = value; }

        }

        /// <summary>
        /// The UDL flag, database type, timeout and saversion are not set here and keep their
        /// defaults, so callers that need them must set them afterwards.
        /// </summary>
        public static cParametrosConexion Create(string _Server, string _Db, string  _User, string _Pass)
        {
            return new cParametrosConexion
            {
                server = _Server,
                db = _Db,
                user = _User,
                pass = _Pass
            };
        }

    }
}
