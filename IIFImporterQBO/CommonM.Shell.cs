namespace IIFImporterQBO
{
	internal sealed partial class CommonM
	{
		/// <summary>
		/// Opens a document, folder or URL with its associated program (shell32 ShellExecuteA). A null
		/// verb, file, parameter list or folder goes to the shell as empty text, as Mono cannot pass a
		/// null by-reference string; the caller's strings are left as they are.
		/// </summary>
		public static int ShellExecute(int hwnd, ref string lpOperation, ref string lpFile, ref string lpParameters, ref string lpDirectory, int nShowCmd)
		{
			string operation = lpOperation ?? "";
			string file = lpFile ?? "";
			string parameters = lpParameters ?? "";
			string directory = lpDirectory ?? "";
			return ShellExecuteA(hwnd, ref operation, ref file, ref parameters, ref directory, nShowCmd);
		}
	}
}
