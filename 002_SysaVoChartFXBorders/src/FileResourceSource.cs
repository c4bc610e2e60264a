using System;
using System.Drawing;
using System.IO;
using System.Text;
using System.Globalization;

namespace SysaVo.ChartFX.Borders
{
	/// <summary>
	/// Reads artwork and text data from files in the directory of the path it is given. Missing
	/// files yield null or false instead of throwing.
	/// </summary>
	internal sealed class FileResourceSource : ResourceExtractor , IDisposable
	{
		/// <summary>
		/// Only the directory is kept; the file name itself is not opened.
		/// </summary>
		public FileResourceSource ( string sPath )
		{
			this.directory = Path.GetDirectoryName ( sPath );
			this.culture = CultureInfo.InvariantCulture;
		}

		public Icon GetIcon ( string sName )
		{
			try
			{
				return new Icon ( Path.Combine ( this.directory, sName ) );
			}
			catch
			{
				return null;
			}
		}

		public Image GetImage ( string sName )
		{
			try
			{
				return Image.FromFile ( Path.Combine ( this.directory, sName ) );
			}
			catch
			{
				return null;
			}
		}

		public Int32 GetInteger ()
		{
			// Numbers are parsed with the invariant culture, so files read the same everywhere.
			return Int32.Parse ( this.ReadDataLine (), this.culture );
		}

		public string GetString ()
		{
			string sStr = this.ReadDataLine ();
			// A leading '=' is stripped, so a value line may start with '='.
			if ( sStr.Length != 0 && sStr[0] == '=' )
				return sStr.Substring ( 1 );
			return sStr;
		}

		// True - success //
		// False - there is not file with that name //
		public bool OpenData ( string sName )
		{
			this.CloseData ();

			try
			{
				this.reader = new StreamReader ( Path.Combine ( this.directory, sName ) );
			}
			catch
			{
				return false;
			}

			return true;
		}

		// Just turns off the current file //
		public void CloseData ()
		{
			if ( this.reader != null )
			{
				this.reader.Close ();
				this.reader = null;
			}
		}

		// sBase != null --> it is some base name, for instance, Res.Rectangular ... so, the basic path must be added //
		// sFull - full name with path and extension... So, it can be something like Res.Rectangular.bmp or just bmp //
		// sExtension == null --> The original one //
		public string GetNameMask ( string sBase, string sFull, string sExtension, ResourceNameOptions flags )
		{
			// Example: sFull "border01.bmp", sExtension null and HasLook give "border{0:d2}.bmp",
			// a format pattern for numbered looks.
			string sName = Path.GetFileNameWithoutExtension ( sFull );
			string sPath = Path.GetDirectoryName ( sFull );

			StringBuilder sb = new StringBuilder ( 128 );

			if ( ( flags & ResourceNameOptions.AbsoluteName ) == 0 )
			{
				if ( sBase != null )
				{
					string sPath2 = Path.GetDirectoryName ( sBase );
					if ( sPath2 != null && sPath2.Length != 0 )
					{
						sb.Append ( sPath2 );

						sb.Append ( Path.DirectorySeparatorChar );
					}
				}

				if ( sPath.Length != 0 )
				{
					sb.Append ( sPath );

					sb.Append ( Path.DirectorySeparatorChar );
				}
			}

			sb.Append ( sName );

			// ImageBorder IDs are standardized: [Name]01.bmp //
			if ( ( flags & ResourceNameOptions.HasNoId ) == 0 && sName.EndsWith ( "01" ) )
				sb.Length -= 2;

			if ( ( flags & ResourceNameOptions.HasLook ) != 0 )
				sb.Append ( "{0:d2}" );

			sb.Append ( sExtension == null ? Path.GetExtension ( sFull ) : sExtension );

			sName = sb.ToString ();

			return sName;
		}

		public ResourceExtractor GetExtractor ( string sName )
		{
			// "." means the same directory, so this instance is returned and not a new one.
			if ( sName == "." )
				return this;

			// The new source takes the directory of the combined path, so a name with a folder
			// part selects that folder.
			return new FileResourceSource ( Path.Combine ( this.directory, sName ) );
		}

		private string ReadDataLine ()
		{
			string sLine;

			do
			{
				sLine = this.reader.ReadLine ();
			}
			while ( sLine.StartsWith ( ";" ) );

			return sLine;
		}

		public
		void Dispose ()
		{
			this.CloseData ();
		}

		private System.IO.StreamReader reader;
		private string directory;
		private CultureInfo culture;
	}
}
