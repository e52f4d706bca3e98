// Stand-in for ADODB's Command: it runs its command through System.Data.SqlClient on the
// connection it is given, and writes output values back to its parameters.
namespace ADODB
{
	using System.Data;
	using System.Data.SqlClient;
	using System.Runtime.InteropServices;

	// As in ADO's interop assembly, the interface names the class that New creates. Visual Basic
	// needs only CoClass for that; ComImport would make it a COM type that Mono cannot create.
#pragma warning disable CS0684
	[CoClass(typeof(CommandClass))]
	public interface Command
#pragma warning restore CS0684
	{
		Connection ActiveConnection { get; set; }
		string CommandText { get; set; }
		CommandTypeEnum CommandType { get; set; }
		int CommandTimeout { get; set; }
		Parameters Parameters { get; }
		void Execute([Optional] ref object RecordsAffected, [Optional] ref object Parameters, int Options = -1);
	}

	public class CommandClass : Command
	{
		public CommandClass()
		{
			Parameters = new Parameters(this);
		}

		public Connection ActiveConnection { get; set; }

		public string CommandText { get; set; } = "";

		public CommandTypeEnum CommandType { get; set; } = CommandTypeEnum.adCmdUnknown;

		public int CommandTimeout { get; set; } = 30;

		public Parameters Parameters { get; }

		/// <summary>
		/// Runs the command with the values of its Parameters collection; the Parameters argument is
		/// accepted as callers pass it (the collection itself). RecordsAffected receives the
		/// number of rows the command changed.
		/// </summary>
		public void Execute([Optional] ref object RecordsAffected, [Optional] ref object Parameters, int Options = -1)
		{
			using (SqlCommand command = CreateSqlCommand())
			{
				foreach (Parameter parameter in this.Parameters)
				{
					command.Parameters.Add(parameter.ToSqlParameter());
				}
				RecordsAffected = command.ExecuteNonQuery();
				for (int i = 0; i < command.Parameters.Count; i++)
				{
					if (command.Parameters[i].Direction != ParameterDirection.Input)
					{
						this.Parameters[i].Value = command.Parameters[i].Value;
					}
				}
			}
		}

		internal SqlCommand CreateSqlCommand()
		{
			SqlCommand command = new SqlCommand(CommandText, ((ConnectionClass)ActiveConnection).SqlConnection);
			command.CommandType = CommandType == CommandTypeEnum.adCmdStoredProc ? System.Data.CommandType.StoredProcedure : System.Data.CommandType.Text;
			command.CommandTimeout = CommandTimeout;
			return command;
		}
	}
}
