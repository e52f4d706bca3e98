// Stand-in for ADODB's Connection: it opens a SQL Server connection through System.Data.SqlClient
// from the OLE DB connection string it is given.
namespace ADODB
{
	using System.Data.Common;
	using System.Data.SqlClient;
	using System.Runtime.InteropServices;

	// As in ADO's interop assembly, the interface names the class that New creates. Visual Basic
	// needs only CoClass for that; ComImport would make it a COM type that Mono cannot create.
#pragma warning disable CS0684
	[CoClass(typeof(ConnectionClass))]
	public interface Connection
#pragma warning restore CS0684
	{
		void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1);

		void Close();
	}

	public class ConnectionClass : Connection
	{
		internal SqlConnection SqlConnection { get; private set; }

		/// <summary>
		/// Keeps the keys of ConnectionString that SqlClient knows and drops the OLE DB-only ones
		/// (Provider, Use Procedure for Prepare, Auto Translate, ...). A non-empty UserID or
		/// Password overrides the one in the string.
		/// </summary>
		public void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1)
		{
			DbConnectionStringBuilder oleDb = new DbConnectionStringBuilder();
			oleDb.ConnectionString = ConnectionString;
			SqlConnectionStringBuilder sql = new SqlConnectionStringBuilder();
			foreach (string key in oleDb.Keys)
			{
				if (sql.ContainsKey(key))
				{
					sql[key] = oleDb[key];
				}
			}
			if (!string.IsNullOrEmpty(UserID)) sql.UserID = UserID;
			if (!string.IsNullOrEmpty(Password)) sql.Password = Password;
			SqlConnection = new SqlConnection(sql.ConnectionString);
			SqlConnection.Open();
		}

		public void Close()
		{
			SqlConnection.Close();
		}
	}
}
