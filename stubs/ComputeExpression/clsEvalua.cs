// Stand-in for ComputeExpression's expression evaluator: it evaluates the arithmetic expression it
// is given through System.Data's expression engine (DataTable.Compute).
namespace ComputeExpression
{
	using System.Data;

	public class clsEvalua
	{
		/// <summary>
		/// The expression AnalizaExpr evaluates, e.g. "2*(3+4)".
		/// </summary>
		public string Expresion { get; set; } = "";

		/// <summary>
		/// Clears the expression left from the previous evaluation.
		/// </summary>
		public void LimpiaVar()
		{
			Expresion = "";
		}

		/// <summary>
		/// Evaluates Expresion and returns its value. An expression that is not valid throws the
		/// engine's SyntaxErrorException or EvaluateException.
		/// </summary>
		public object AnalizaExpr()
		{
			using (DataTable table = new DataTable())
			{
				return table.Compute(Expresion, "");
			}
		}
	}
}
