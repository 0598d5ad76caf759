using System;

namespace GALRILORLogConvertor
{
	/// <summary>
	/// Describes the operating system the program runs on.
	/// </summary>
	public static class DetectOS
	{
		/// <summary>
		/// The platform, the version and the type, such as "Win32NT 6.0.6002 Vista 32-bit".
		/// </summary>
		public static string GetOSPlatVerType()
		{
			OperatingSystem os = Environment.OSVersion;
			string type = string.Empty;
			if (os.Platform == PlatformID.Win32NT)
			{
				switch (os.Version.Major * 10 + os.Version.Minor)
				{
					case 51: type = "XP "; break;
					case 60: type = "Vista "; break;
					case 61: type = "7 "; break;
				}
			}
			return os.Platform + " " + os.Version + " " + type + (Environment.Is64BitOperatingSystem ? "64-bit" : "32-bit");
		}
	}
}
