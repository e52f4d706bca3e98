// Stand-in for ADODB's Parameters and Parameter: Refresh asks SQL Server for the stored
// procedure's parameters (SqlCommandBuilder.DeriveParameters), the return value first as in ADO.
namespace ADODB
{
	using System;
	using System.Collections;
	using System.Collections.Generic;
	using System.Data;
	using System.Data.SqlClient;

	public class Parameters : IEnumerable
	{
		private readonly CommandClass command;
		private readonly List<Parameter> items = new List<Parameter>();

		internal Parameters(CommandClass command)
		{
			this.command = command;
		}

		/// <summary>
		/// A parameter by its position (0 is the return value) or by its name, e.g. "@Message".
		/// </summary>
		public Parameter this[object Index]
		{
			get
			{
				string name = Index as string;
				if (name == null) return items[Convert.ToInt32(Index)];
				Parameter found = items.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
				if (found == null) throw new IndexOutOfRangeException("Item cannot be found in the collection: " + name);
				return found;
			}
		}

		public void Refresh()
		{
			items.Clear();
			using (SqlCommand derived = command.CreateSqlCommand())
			{
				SqlCommandBuilder.DeriveParameters(derived);
				foreach (SqlParameter parameter in derived.Parameters)
				{
					items.Add(new Parameter(parameter));
				}
			}
		}

		public IEnumerator GetEnumerator()
		{
			return items.GetEnumerator();
		}
	}

	public class Parameter
	{
		private readonly SqlParameter derived;

		internal Parameter(SqlParameter derived)
		{
			this.derived = derived;
			Name = derived.ParameterName;
			switch (derived.Direction)
			{
				case System.Data.ParameterDirection.Output:
					Direction = ParameterDirectionEnum.adParamOutput;
					break;
				case System.Data.ParameterDirection.InputOutput:
					Direction = ParameterDirectionEnum.adParamInputOutput;
					break;
				case System.Data.ParameterDirection.ReturnValue:
					Direction = ParameterDirectionEnum.adParamReturnValue;
					break;
				default:
					Direction = ParameterDirectionEnum.adParamInput;
					break;
			}
		}

		public string Name { get; set; }

		public object Value { get; set; }

		public ParameterDirectionEnum Direction { get; set; }

		/// <summary>
		/// A parameter with the derived type, size and precision, this parameter's direction, and
		/// its value (NULL when none was set).
		/// </summary>
		internal SqlParameter ToSqlParameter()
		{
			SqlParameter parameter = (SqlParameter)((ICloneable)derived).Clone();
			parameter.ParameterName = Name;
			switch (Direction)
			{
				case ParameterDirectionEnum.adParamOutput:
					parameter.Direction = System.Data.ParameterDirection.Output;
					break;
				case ParameterDirectionEnum.adParamInputOutput:
					parameter.Direction = System.Data.ParameterDirection.InputOutput;
					break;
				case ParameterDirectionEnum.adParamReturnValue:
					parameter.Direction = System.Data.ParameterDirection.ReturnValue;
					break;
				default:
					parameter.Direction = System.Data.ParameterDirection.Input;
					break;
			}
			parameter.Value = Value ?? DBNull.Value;
			return parameter;
		}
	}
}
