namespace IIFImporterQBO
{
	using System;
	using System.IO;

	internal static partial class OSCommon
	{
		private static string FolderOf(Environment.SpecialFolder pFolder)
		{
			string f = Environment.GetFolderPath(pFolder);
			if (string.IsNullOrEmpty(f))
				return "";
			return f.EndsWith(Path.DirectorySeparatorChar.ToString()) ? f : f + Path.DirectorySeparatorChar;
		}

		private static bool CanWrite(string pFolder)
		{
			try
			{
				Directory.CreateDirectory(pFolder);
				string probe = Path.Combine(pFolder, "~write.tmp");
				File.WriteAllText(probe, "");
				File.Delete(probe);
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}

		/// <summary>
		/// Reads the environment: the system, the user, the program's own folder (AppPath, ExePath,
		/// AaaTeXEXEPath, ProdPath) and the shared LorveTor data folder (ProgramData\LorveTor, or the
		/// user's application data when that cannot be written).
		/// </summary>
		public static void DoEnviron()
		{
			OperatingSystem os = Environment.OSVersion;
			OS = os.Platform.ToString();
			osProductName = os.VersionString;
			OSCurrentVersion = os.Version.ToString();
			OsIsVista = os.Platform == PlatformID.Win32NT && os.Version.Major >= 6;
			IsVistaSupported = OsIsVista;
			ComputerName = Environment.MachineName;
			SystemUserName = Environment.UserName;
			RegisteredOwner = Environment.UserName;
			RegisteredOrg = "";
			WinDir = Environment.GetEnvironmentVariable("windir") ?? "";
			HomeDrive = Environment.GetEnvironmentVariable("HOMEDRIVE") ?? "";
			HomePath = FolderOf(Environment.SpecialFolder.UserProfile);
			HomePathNoDrive = HomeDrive.Length > 0 && HomePath.StartsWith(HomeDrive) ? HomePath.Substring(HomeDrive.Length) : HomePath;
			RootDrive = Path.GetPathRoot(HomePath);

			AppPath = IIFImporterQBO.My.MyProject.Application.Info.DirectoryPath;
			if (!AppPath.EndsWith(Path.DirectorySeparatorChar.ToString()))
				AppPath = AppPath + Path.DirectorySeparatorChar;
			ExePath = AppPath;
			AaaTeXEXEPath = AppPath;
			LorveTorProdExePath = AppPath;

			ProgramFiles = FolderOf(Environment.SpecialFolder.ProgramFiles);
			CommonProgramFiles = FolderOf(Environment.SpecialFolder.CommonProgramFiles);
			ProgramData = FolderOf(Environment.SpecialFolder.CommonApplicationData);
			AllUsersProfile = ProgramData;
			AppDataPath = FolderOf(Environment.SpecialFolder.ApplicationData);
			UserAppData = FolderOf(Environment.SpecialFolder.LocalApplicationData);
			UserProfilePath = HomePath;
			UserDocumentsPath = FolderOf(Environment.SpecialFolder.MyDocuments);
			PublicPath = FolderOf(Environment.SpecialFolder.CommonDocuments);

			LorveTorProgramFiles = ProgramFiles + "LorveTor" + Path.DirectorySeparatorChar;
			LorveTorProductProgramFiles = LorveTorProgramFiles + "IIFImporterQBO" + Path.DirectorySeparatorChar;
			LorveTorProgramData = ProgramData + "LorveTor" + Path.DirectorySeparatorChar;
			if (!CanWrite(LorveTorProgramData))
				LorveTorProgramData = UserAppData + "LorveTor" + Path.DirectorySeparatorChar;
			LorveTorProductProgramData = LorveTorProgramData + "IIFImporterQBO" + Path.DirectorySeparatorChar;
			LorveTorSharedPath = LorveTorProgramData;
			SharedPath = LorveTorSharedPath;
			ProductSharedPath = LorveTorProductProgramData;
			UserLorveTorAppData = UserAppData + "LorveTor" + Path.DirectorySeparatorChar;
			UserLorveTorPath = UserLorveTorAppData;
			UserLorveTorProdPath = UserLorveTorAppData + "IIFImporterQBO" + Path.DirectorySeparatorChar;
			UserProdPath = UserLorveTorProdPath;
			LorveTorPublicPath = PublicPath + "LorveTor" + Path.DirectorySeparatorChar;
			LorveTorPublicDocumentsPath = LorveTorPublicPath;
			LorveTorFolder = LorveTorProgramFiles;

			// The product's own folder is the program's folder; OSServerChecks decides whether the
			// data may stay there.
			ProdPath = AppPath;
			DebugPath = ProdPath;
			INIPath = ProdPath;
			iniFFnInUserData = UserLorveTorProdPath + aIIFImporterM.IniFN;
		}

		/// <summary>
		/// True when the data may be kept in the program's own folder: on a server edition of the
		/// system, where that folder is writable. Otherwise the data goes to the shared folder.
		/// </summary>
		public static bool OSServerChecks(ref string pOutReason)
		{
			SystemIsServerBol = (osProductName ?? "").IndexOf("Server", StringComparison.OrdinalIgnoreCase) >= 0;
			if (!SystemIsServerBol)
			{
				pOutReason = "Not a server; data in " + LorveTorSharedPath;
				return false;
			}
			if (!CanWrite(ProdPath))
			{
				pOutReason = "Program folder not writable; data in " + LorveTorSharedPath;
				return false;
			}
			return true;
		}
	}
}
