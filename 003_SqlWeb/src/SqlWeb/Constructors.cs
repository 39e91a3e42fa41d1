namespace SqlWeb
{
	public partial class DbError
	{
		/// <summary>
		/// An empty error; parseError fills the fields the reply carries.
		/// </summary>
		public DbError()
		{
		}

		public DbError(int nErrNum, string sText, string sState, string sSource)
		{
			_nErrNum = nErrNum;
			_sText = sText;
			_sState = sState;
			_sSource = sSource;
		}
	}

	public partial class RegLicense
	{
		public RegLicense(string sLicKey)
		{
			_LicKey = sLicKey;
		}
	}
}
