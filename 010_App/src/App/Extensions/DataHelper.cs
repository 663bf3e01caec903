using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace App.Extensions
{
	/// <summary>
	/// Classe con metodi di utilità per l'accesso a MS SQL Server. 
	/// </summary>
	internal sealed class DataHelper : IDatabase, IDisposable
	{
		//variabili --------------------------------------------------
		private IDbConnection							dbConnection;																//oggetto connessione
		private IDataReader								dataReader;																//oggetto data reader
		private IDbCommand								dbCommand;																//oggetto comando 
		private IDbTransaction							dbTransaction								= null;														//oggetto transazione
		private Level dbLevel;
		private string									connectionString;																//stringa di connessione
		private IDbDataParameter[]						dbParameters								= null;														//array di parametri per l'accesso al db
		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private string									exceptionMessage;								//eventuale messaggio di errore
		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private int										errorCode;								//eventuale codice di errore
		private int										commandTimeout										= 30;										//indica il time out del comando (in secondi)
		private int										openTimeout										= 15;										//tempo di attesa per l'apertura della connessione							
		
		public DataHelper()		{}

		public DataHelper(Level level)
		{
			dbTransaction											= null;
			dbParameters											= null;
			commandTimeout											= 30;
			openTimeout												= 15;

			try
			{
				// Plain field assignment cannot throw, so the catch fallback to Sql is never
				// reached in practice.
				this.dbLevel = level;
			}
			catch (Exception)
			{
				this.dbLevel = Level.Sql;
			}
		}

		public DataHelper(Level level, string connectionString)
		{
			dbTransaction											= null;
			dbParameters											= null;
			commandTimeout											= 30;
			openTimeout												= 15;

			try
			{
				this.dbLevel = level;
				this.connectionString = connectionString;
			}
			catch (Exception)
			{
				this.dbLevel = Level.Sql;
				this.connectionString = null;
			}
		}

		/// <summary>
		/// Restituisce la connessione aperta col db.
		/// </summary>
		public IDbConnection Connection
		{
			get{try{return dbConnection;}catch(Exception){return null;}}
		}

		/// <summary>
		/// Data Reader.
		/// </summary>
		public IDataReader Reader
		{
			get{try{return dataReader;}catch(Exception){return null;}}
			set{try{dataReader = value;}catch(Exception){dataReader = null;}}
		}

		/// <summary>
		/// Tipo Data base (MySQL, SQL, ORACLE, ...).
		/// </summary>
		public Level Settings
		{
			get{try{return dbLevel;}catch(Exception){return Level.Sql;}}
			set{try{dbLevel=value;}catch(Exception){dbLevel = Level.Sql;}}
		}

		/// <summary>
		/// Stringa di connessione.
		/// </summary>
		public string ConnectionString
		{
			get{try{return connectionString;}catch(Exception){return null;}}
			set{try{connectionString=value;}catch(Exception){connectionString= null;}}
		}

		/// <summary>
		/// Restituisce il comando database
		/// </summary>
		public IDbCommand Command
		{
			get{try{return dbCommand;}catch(Exception){return null;}}
		}

		/// <summary>
		/// Restituisce la corrente transazione col database
		/// </summary>
		public IDbTransaction Transaction
		{
			get{try{return dbTransaction;}catch(Exception){return null;}}
		}

		/// <summary>
		/// Restituisce l'array di parametri per l'accesso al db.
		/// </summary>
		public IDbDataParameter[] Parameters
		{
			get{try{return dbParameters;}catch(Exception){return null;}}
		}

		/// <summary>
		/// Errore generato nel corso dell'accesso al database.
		/// </summary>
		public string Exception
		{
			get { return exceptionMessage; }
			private set { exceptionMessage = value; }
		}

		/// <summary>
		/// Codice di errore eventualmente generato nel corso dell'accesso al database.
		/// </summary>
		public int Error
		{
			get { return errorCode; }
			private set { errorCode = value; }
		}

		/// <summary>
		/// Restituisce il tempo di attesa, in secondi, della esecuzione di una query.
		/// </summary>
		public int CommandTimeout
		{
			// The getter and setter use openTimeout, not commandTimeout, so the value
			// PrepareCommand applies to each command starts at 15 seconds and the commandTimeout
			// field is never read.
			get{try{return openTimeout;}catch(Exception){return 15;}}
			set{try{openTimeout=value;}catch(Exception){openTimeout=15;}}
		}

		#region public IDataReader ExecuteReader(CommandType cmd_Type, string SQLtxt)

		/// <summary>
		/// Metodo che esegue una stored procedure o una query SQl dalla tabella che vengono passate come parametri.
		/// Restituisce un Data Reader
		/// </summary>
		/// <param name="CmdType">Tipo di comando (Stored Procedure, commando SQL)</param>
		/// <param name="Storedproc">Testo del comando da eseguire</param>
		public IDataReader ExecuteReader(string commandText, CommandType commandType)
		{
			Error																= 0;
			Exception															= null;
			try
			{
				dbCommand					= DbFactory.CreateCommand(dbLevel);
				dbCommand.Connection		= Connection; 

				PrepareCommand(dbCommand, Connection, Transaction, commandType, commandText, Parameters);
				// The reader stays open on the shared connection; it must be closed through
				// CloseDataReader before another command is run on the same connection.
				Reader					= dbCommand.ExecuteReader();

				// Parameters are cleared after execution so the same parameter objects can be
				// attached to a later command; an exception skips this and leaves them attached.
				dbCommand.Parameters.Clear();
			}
			catch(Exception ex)
			{
				Error																= 1;
				Exception															= ex.Message;
				Reader									= null;
			}

			return Reader;
		}

		#endregion


		#region public int ExecuteNonQuery(CommandType cmd_Type, string SQLtxt)

		/// <summary>
		/// Metodo che esegue una stored procedure o una query SQl dalla tabella che vengono passate come parametri.
		/// Restituisce un int.
		/// </summary>
		/// <param name="CmdType">Tipo di comando (Stored Procedure, commando SQL)</param>
		/// <param name="Storedproc">Testo del comando da eseguire</param>
		public int ExecuteNonQuery(CommandType commandType, string commandText)
		{
			int												result				= 0;	
			Error																= 0;
			Exception															= null;
			
			try
			{
				dbCommand = DbFactory.CreateCommand(dbLevel);
				
				PrepareCommand(dbCommand, Connection, Transaction, commandType, commandText, Parameters);

				result									= dbCommand.ExecuteNonQuery();

				dbCommand.Parameters.Clear();
			}
			catch(Exception ex)
			{
				Error																= 2;
				Exception															= ex.Message;
				// -1 marks failure here, but ExecuteNonQuery itself also returns -1 for statements
				// that report no affected rows, so Error is the reliable signal.
				result									= -1;
			}

			return result;
		}

		#endregion


		#region public object ExecuteScalar(CommandType cmd_Type, string SQLtxt)

		/// <summary>
		/// Metodo che esegue una query PI\scalare che restituisce solo un campo, se questa contiene più campi, o è fatta male, etc., verrà restituito solo il primo campo.
		/// Se non vengono ricevuti dati restituisce null.
		/// </summary>
		/// <param name="cmd_Type">Tipo di comando (es: Stored Procedure, comando SQL, etc)</param>
		/// <param name="Storedproc">Testo del comando da eseguire</param>
		public object ExecuteScalar(CommandType commandType, string commandText)
		{
			object											result				= null;

			Error																= 0;
			Exception															= null;
			try
			{
				dbCommand = DbFactory.CreateCommand(dbLevel);
				
				PrepareCommand(dbCommand, Connection, Transaction, commandType, commandText, Parameters);

				// ExecuteScalar returns null when the query yields no rows, while a failure
				// returns the boxed int -1, so a caller must check Error to tell a real -1 result
				// from a failure.
				result									= dbCommand.ExecuteScalar();

				dbCommand.Parameters.Clear();
			}
			catch(Exception ex)
			{
				Error																= 3;
				Exception															= ex.Message;
				result									= -1;
			}

			return result;
		}

		#endregion


		#region public DataSet ExecuteDataSet(CommandType cmd_Type, string SQLtxt)

		/// <summary>
		/// Metodo che esegue una stored procedure o la query SQl dalla tabella che vengono passate come parametri.
		/// Scrive il risultato in un DataSet.
		/// </summary>
		/// <param name="cmd_Type">Tipo di comando (Stored Procedure, commando SQL)</param>
		/// <param name="Storedproc">Testo del comando da eseguire</param>
		public DataSet ExecuteDataSet(CommandType commandType, string commandText)
		{
			DataSet											result				= new DataSet();

			Error																= 0;
			Exception															= null;
			try
			{
				dbCommand = DbFactory.CreateCommand(dbLevel);
				
				PrepareCommand(dbCommand, Connection, Transaction, commandType, commandText, Parameters);
				
				IDbDataAdapter								adapter					= DbFactory.CreateDataAdapter(dbLevel);
				adapter.SelectCommand						= dbCommand;
				int												filledRows					= adapter.Fill(result);

				dbCommand.Parameters.Clear();
			}
			catch(Exception ex)
			{
				Error																= 4;
				Exception															= ex.Message;
				result									= null;
			}
			
			return result;
		}

		#endregion


		#region public List<T> ExecuteList<T>(CommandType cmd_Type, string SQLtxt) where T : class

		/// <summary>
		/// Metodo che esegue una stored procedure o la query SQl dalla tabella che vengono passate come parametri.
		/// Restituisce un array di oggetti del tipo indicato.
		/// L'array può contenere un solo elemento, oppure potrebbe essere un array di oggetti null se non ci sono dati di ritorno della query.
		/// </summary>
		/// <typeparam name="T">Indica la classe su cui viene generata l'istanza da restituire.</typeparam>
		/// <param name="cmd_Type">Tipo di comando (Stored Procedure, comando SQL, etc)</param>
		/// <param name="storedproc">Testo del comando da eseguire</param>
		public List<T> ExecuteList<T>(CommandType commandType, string commandText) where T : class
		{
			List<T>											result				= new List<T>();
			DataSet											dataSet				= new DataSet();

			Error																= 0;
			Exception															= null;
			try
			{
				dbCommand = DbFactory.CreateCommand(dbLevel);
				
				PrepareCommand(dbCommand, Connection, Transaction, commandType, commandText, Parameters);
				
				IDbDataAdapter								adapter					= DbFactory.CreateDataAdapter(dbLevel);
				adapter.SelectCommand						= dbCommand;
				adapter.Fill(dataSet);

				dbCommand.Parameters.Clear();
 
				if(dataSet != null)
				{
					// Only the table named "Table" is mapped, which is the name a data adapter
					// gives the first result set when no table mapping is set; further result sets
					// are ignored. An empty result leaves the list empty rather than null.
					if(dataSet.Tables["Table"].Rows.Count > 0)
						result							= JsonExtensions.ListFromJsonObject<T>((object)dataSet.Tables["Table"]);
				}
				adapter = null;
			}
			catch(Exception ex)
			{
				Error																= 5;
				Exception															= ex.Message;
			}
			finally
			{
				dataSet									= null;
			}

			return result;
		}

		#endregion


		#region public T ExecuteReader<T>(CommandType cmd_Type, string SQLtxt) where T : class

		/// <summary>
		/// Metodo che esegue una stored procedure o la query SQl dalla tabella che vengono passate come parametri.
		/// Restituisce un oggetto del tipo indicato, questo oggetto potrebbe essere null se non ci sono dati di ritorno della query.
		/// </summary>
		/// <typeparam name="T">Indica la classe su cui viene generata l'istanza da restituire.</typeparam>
		/// <param name="cmd_Type">Tipo di comando (Stored Procedure, comando SQL)</param>
		/// <param name="Storedproc">Testo del comando da eseguire</param>
		public T ExecuteSingle<T>(CommandType commandType, string commandText) where T : class
		{
			T												result;
			result											= null;
			DataSet											dataSet				= new DataSet();

			Error																= 0;
			Exception															= null;
			try
			{
				dbCommand = DbFactory.CreateCommand(dbLevel);
				
				PrepareCommand(dbCommand, Connection, Transaction, commandType, commandText, Parameters);
				
				IDbDataAdapter								adapter					= DbFactory.CreateDataAdapter(dbLevel);
				adapter.SelectCommand						= dbCommand;
				int												filledRows					= adapter.Fill(dataSet);

				dbCommand.Parameters.Clear();

				if(dataSet != null)
				{
					// Only the first result set is mapped into T; with no rows the method returns
					// null without setting Error, so callers cannot tell "no data" from failure by
					// the return value alone.
					if(dataSet.Tables["Table"].Rows.Count > 0)
						result							= JsonExtensions.FromJsonObject<T>((object)dataSet.Tables["Table"], false);
				}
				adapter = null;
			}
			catch(Exception ex)
			{
				Error																= 6;
				Exception															= ex.Message;
			}
			finally
			{
				dataSet									= null;
			}

			return result;
		}

		#endregion

		
		#region public void Open()

		/// <summary>
		/// Apre una connessione su database
		/// </summary>
		public void Open()
		{
			dbConnection											= null;

			//Apro connessione
			try
			{
				dbConnection										= DbFactory.CreateConnection(dbLevel);
				dbConnection.ConnectionString						= connectionString; 

				//apro tentando per 3 volte al fine di evitare errori di networking
				short attempts = 0;
				while(dbConnection.State == ConnectionState.Closed)
				{
					// After the third failed attempt code 98 is set and a further message is
					// appended to the last attempt's message rather than replacing it.
					if(attempts == 3)
					{
						if(dbConnection.State == ConnectionState.Closed)
						{
							Error													= 98;
							Exception												+= Environment.NewLine + EmbeddedStringReader.ReadString(22622);
						}
						break;
					}
					else
					{
						try
						{
							dbConnection.Open();
						} 
						catch(Exception ex) 
						{
							Error													= 99;
							Exception												= ex.Message;
						}
						attempts++;
					}
				}

				// A fresh command object is created even when every open attempt failed, so later
				// calls still get a command but on a closed connection.
				dbCommand = DbFactory.CreateCommand(dbLevel);
			}
			catch(Exception ex)
			{
				Error																	= 98;
				Exception																= ex.Message;
			}
		}

		#endregion


		#region public void Close()

		/// <summary>
		/// chiude una connessione su database, lo possiamo usare quando dobbiamo fare transazioni con database diversi sulla stessa connessione.
		/// </summary>
		public void CloseConnection()
		{
			try
			{
				// A state above zero means anything other than Closed; a null connection throws
				// here and is then reported as code 99.
				if(dbConnection.State > 0)
					dbConnection.Close();
			}
			catch(Exception ex)
			{
				Error																	= 99;
				Exception																= ex.Message;
				if(dbConnection != null)
					dbConnection.Dispose();
			}
		}

		#endregion


		#region void Dispose()

		/// <summary>
		/// Metodo di salvataggio dell'oggetto in conformità col Framework .Net
		/// </summary>
		public void Dispose()
		{
			try
			{
				//passa le risorse di garbage collector controllate
				GC.SuppressFinalize(this);		

				//chiude a forza connessione e reader
				CloseConnection() ;

				//pulisco oggetto comando e connessione se erano ancora in uso da altra persona
				dbCommand										= null;
				dbTransaction										= null;
				dbConnection										= null;
			}
			catch(Exception ex)
			{
				Error																	= 99;
				Exception																= ex.Message;
			}
		}

		#endregion


		#region public void CloseDatareader()

		/// <summary>
		/// chiude il datareader e ne permette la riconnessione per il successivo uso.
		/// </summary>
		public void CloseDataReader()
		{
			try
			{
				if(Reader != null)
					Reader.Close();
			}
			catch(Exception ex)
			{
				Error																= 99;
				Exception															= ex.Message;
				Reader.Dispose();
			}
		}

		#endregion


		#region public void CreateParameters(int nParams)

		/// <summary>
		/// Crea  l'array di dimensione indicata di parametri di connessione al db.
		/// </summary>
		/// <param name="nParams">Numero di parametri a disposizione</param>
		public void CreateParameters(int parameterCount)
		{
			try
			{
				// This array is immediately replaced by the factory's array; the factory decides
				// the provider-specific parameter type for the given level.
				dbParameters										= new IDbDataParameter[parameterCount];
				dbParameters										= DbFactory.CreateParameters(dbLevel, parameterCount);
			}
			catch (Exception ex)
			{
				Error																	= 98;
				Exception																= ex.Message;
				dbParameters										= null;
			}
		}

		#endregion


		#region public void AddParameters(int i, string parameterName, Object parameterValue)

		/// <summary>
		/// Imposta un elemento dell'array di parametri per la connessione al db.
		/// </summary>
		/// <param name="i">Indice del parametro da impostare.</param>
		/// <param name="parameterName">Nome del parametro da impostare.</param>
		/// <param name="parameterValue">Valore del parametro da impostare.</param>
		public void AddParameter(int index, string parameterName, object parameterValue)
		{
			try
			{
				// An index past the end is silently ignored with no error code; a negative index
				// or an array never created throws and lands in the catch block.
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= parameterName;
					dbParameters[index].Value				= parameterValue;
				}
			}
			catch (Exception ex)
			{
				// On failure the slot is reset to an empty name and empty value so a half-set
				// parameter is not sent with stale data.
				Error																	= 97;
				Exception																= ex.Message;
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= "";
					dbParameters[index].Value				= "";
				}
			}
		}

		#endregion


		#region public void AddParameters(int i, string parameterName, Object parameterValue, ParameterDirection Direction, int Size)

		/// <summary>
		/// Imposta un elemento dell'array di parametri per la connessione al db.
		/// </summary>
		/// <param name="i">indice del parametro da impostare.</param>
		/// <param name="parameterName">Nome del parametro da impostare.</param>
		/// <param name="parameterValue">Valore del parametro da impostare.</param>
		/// <param name="Direction">Modalità del parametro</param>
		/// <param name="Size">Dimensioni del parametro</param>
		public void AddParameter(int index, string parameterName, object parameterValue, ParameterDirection direction, int size)
		{
			try
			{
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= parameterName;
					dbParameters[index].Value				= parameterValue;
					dbParameters[index].Direction			= direction;
					dbParameters[index].Size				= size;
				}
			}
			catch (Exception ex)
			{
				// Each overload records its own error code (97 down to 94), so the code shows
				// which overload failed.
				Error																	= 96;
				Exception																= ex.Message;
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= "";
					dbParameters[index].Value				= "";
					dbParameters[index].Direction			= ParameterDirection.Input;
					dbParameters[index].Size				= 0;
				}
			}
		}

		#endregion


		#region public void AddParameters(int i, string parameterName, Object parameterValue, ParameterDirection Direction, int Size, DbType typeDb, byte precision)

		/// <summary>
		/// Imposta un elemento dell'array di parametri per la connessione al db.
		/// </summary>
		/// <param name="i">Indice del parametro da impostare.</param>
		/// <param name="parameterName">Nome del parametro da impostare.</param>
		/// <param name="parameterValue">Valore del parametro da impostare.</param>
		/// <param name="Direction">Modalità del parametro</param>
		/// <param name="size">Dimensioni del parametro</param>
		/// <param name="typeDb">TypeDb del campo</param>
		/// <param name="precision">Precisione del decimale</param>
		public void AddParameter(int index, string parameterName, object parameterValue, ParameterDirection direction, int size, DbType dbType, byte precision)
		{
			try
			{
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= parameterName;
					dbParameters[index].Value				= parameterValue;
					dbParameters[index].Direction			= direction;
					dbParameters[index].Size				= size;
					dbParameters[index].DbType			= dbType;
					dbParameters[index].Precision			= precision;
				}
			}
			catch (Exception ex)
			{
				Error																	= 95;
				Exception																= ex.Message;
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= "";
					dbParameters[index].Value				= "";
					dbParameters[index].Direction			= ParameterDirection.Input;
					dbParameters[index].Size				= 0;
					// The reset restores String as the type so the empty string value assigned
					// above stays compatible with the parameter type.
					dbParameters[index].DbType			= DbType.String;
					dbParameters[index].Precision			= 0;
				}
			}
		}

		#endregion


		#region public void AddParameters(int i, string parameterName, Object parameterValue, ParameterDirection Direction, int Size, DbType typeDb, byte precision, byte scale)

		/// <summary>
		/// Imposta un elemento dell'array di parametri per la connessione al db.
		/// </summary>
		/// <param name="i">Indice del parametro da impostare.</param>
		/// <param name="parameterName">Nome del parametro da impostare.</param>
		/// <param name="parameterValue">Valore del parametro da impostare.</param>
		/// <param name="Direction">Modalità del parametro</param>
		/// <param name="size">Dimensioni del parametro</param>
		/// <param name="typeDb">TypeDb del campo</param>
		/// <param name="precision">Precisione del decimale</param>
		/// <param name="scale">Scala del decimale</param>
		public void AddParameter(int index, string parameterName, object parameterValue, ParameterDirection direction, int size, DbType dbType, byte precision, byte scale)
		{
			try
			{
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= parameterName;
					dbParameters[index].Value				= parameterValue;
					dbParameters[index].Direction			= direction;
					dbParameters[index].Size				= size;
					dbParameters[index].DbType			= dbType;
					dbParameters[index].Precision			= precision;
					dbParameters[index].Scale				= scale;
				}
			}
			catch (Exception ex)
			{
				Error																	= 94;
				Exception																= ex.Message;
				if(index < dbParameters.Length)
				{
					dbParameters[index].ParameterName		= "";
					dbParameters[index].Value				= "";
					dbParameters[index].Direction			= ParameterDirection.Input;
					dbParameters[index].Size				= 0;
					dbParameters[index].DbType			= DbType.String;
					dbParameters[index].Precision			= 0;
					dbParameters[index].Scale				= 0;
				}
			}
		}

		#endregion


		#region public void TransactionBegin()

		/// <summary>
		/// inizializza l'oggetto transazione e setta l'oggetto comando SQL sulla transazione corrente.
		/// La transazione dovra' essere poi chiusa o con Commit() o con Rollback()
		/// </summary>
		public void TransactionBegin()
		{
			try
			{
				// An existing transaction is reused, so calling this twice does not open a nested
				// transaction.
				if(dbTransaction == null)
					dbTransaction = dbConnection.BeginTransaction();

				// The command created when the connection was opened is bound to the transaction;
				// commands created later pick it up through PrepareCommand.
				dbCommand.Transaction					= dbTransaction;
			}
			catch(Exception ex)
			{
				Error															= 7;
				Exception														= ex.Message;
				dbCommand.Transaction					= null;
			}
		}

		#endregion


		#region public void TransactionCommit()

		/// <summary>
		/// Commit su una transazione aperta. 
		/// Se la transazione non era stata settata automaticamente restituisce l'errore 8.
		/// </summary>
		public void TransactionCommit()
		{
			try
			{
				// Without an active transaction nothing is committed and no error is raised; the
				// reference is cleared in every case so the next call starts a new transaction.
				if(dbTransaction != null)
					dbTransaction.Commit();

				dbTransaction								= null;
			}
			catch (Exception ex)
			{
				Error															= 8;
				Exception														= ex.Message;
				dbTransaction								= null;
			}
		}

		#endregion


		#region private void AttachParameters(IDbCommand command, IDbDataParameter[] commandParameters)

		/// <summary>
		/// Assegna al comando da eseguire i eventuali argomenti passati come parametro.
		/// </summary>
		/// <param name="command">Oggetto comando a cui assegnare i parametri come argomenti.</param>
		/// <param name="commandParameters">Array di parametri da assegnare come argomenti.</param>
		private void AttachParameters(IDbCommand command, IDbDataParameter[] commandParameters)
		{
			try
			{
				foreach (IDbDataParameter p in commandParameters)
				{
					//controllo i parametri da aggiungere
					if (p.Direction == ParameterDirection.InputOutput && p.Value == null)
					{ p.Value																						= DBNull.Value; }

					//aggiungo il relativo parametro alla stringa di comando
					command.Parameters.Add(p);
				}
			}
			catch(Exception ex)
			{
				Error																	= 90;
				Exception																= ex.Message;
			}
		}

		#endregion	


		#region private void PrepareCommand(IDbCommand command, IDbConnection connection, IDbTransaction transaction, CommandType commandType, string commandText, IDbDataParameter[] commandParameters)

		/// <summary>
		/// prepara i parametri da utilizzare per l'esecuzione di un comando.
		/// </summary>
		/// <param name="command">Comando da eseguire.</param>
		/// <param name="connection">Connessione da utilizzare (non utilizzabile se è in atto una transazione)</param>
		/// <param name="transaction">Transazione (non definita è null, se utilizzata bisogna aprire e chiudere la connessione)</param>
		/// <param name="commandType">Tipo di commando (Stored Procedure, comando SQL per esempio)</param>
		/// <param name="commandText">Testo del comando (nome della Stored Procedure o testo della SQL)</param>
		/// <param name="commandParameters">Parametri da utilizzare per il comando.</param>
		private void PrepareCommand(IDbCommand command, IDbConnection connection, IDbTransaction transaction, CommandType commandType, string commandText, IDbDataParameter[] commandParameters)
		{
			try
			{
				command.Connection							= connection;
				command.CommandText							= commandText;
				command.CommandType							= commandType;

				// A timeout of zero is replaced with 30 and written back through the property, so
				// a caller that sets zero sees 30 afterwards; ADO.NET would otherwise treat zero
				// as "wait indefinitely".
				if(CommandTimeout == 0)
					CommandTimeout									= 30;
				command.CommandTimeout						= CommandTimeout;

				// The transaction is attached only when one exists; a command on a connection with
				// an open transaction must carry it or the provider rejects it.
				if (transaction != null)
				{ command.Transaction							= transaction; }

				// Parameters are optional; with a null array the command runs without arguments.
				if (commandParameters != null)
				{ AttachParameters(command, commandParameters); }
			}
			catch(Exception ex)
			{
				Error																	= 91;
				Exception																= ex.Message;
			}
		}

		#endregion


		/// <summary>
		/// DataHelper destructor.
		/// </summary>
		~DataHelper()
		{
		}
	}
}
