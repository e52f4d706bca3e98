// Stand-in for ADODB's enumerations, with ADO's values.
namespace ADODB
{
	/// <summary>
	/// This stub leaves out ADO's other command types, such as adCmdText.
	/// </summary>
	public enum CommandTypeEnum
	{
		adCmdStoredProc = 4,
		adCmdUnknown = 8
	}

	public enum ConnectOptionEnum
	{
		adConnectUnspecified = -1
	}

	public enum ExecuteOptionEnum
	{
		adOptionUnspecified = -1
	}

	public enum ParameterDirectionEnum
	{
		adParamInput = 1,
		adParamOutput = 2,
		adParamInputOutput = 3,
		adParamReturnValue = 4
	}
}
