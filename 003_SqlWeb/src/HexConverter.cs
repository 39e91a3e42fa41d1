using System;

class HexConverter
{
	// call to get the number of bytes coded in a string
	public static int GetHexByteCount(string hexString)
	{
		int counter = 0;
		foreach(char c in hexString)
		{
			if(IsHexChar(c))
				counter++;
		}
		// account for any odd char, ignored
		if((counter % 2) != 0)
			counter--;
		
		return counter/2;
	}

	// convert hex string to array of bytes
	// ignore any char that is not hex and return number discarded
	// if there is an odd number of hex chars, the last one is discarded
        public static byte[] HexToBytes(string hexString, out int discarded)
        {
		discarded = 0;
		string sReduced = "";
		foreach(char c in hexString)
		{
			if(IsHexChar(c))
				sReduced += c;
			else
				discarded++;
		}
		// clip if odd
		if((sReduced.Length % 2) != 0)
		{
			discarded++;
			sReduced = sReduced.Substring(0,sReduced.Length-1);
		}

		int byteCount = sReduced.Length/2;
		byte[] retBytes = new byte[byteCount];

		string hex;
		int n = 0;
		for(int i=0;i<retBytes.Length;i++)
		{
			hex = new string(new char[2] {sReduced[n],sReduced[n+1]});
			retBytes[i] = ConvertToByte(hex);
			n = n + 2;
		}

		return retBytes;
	}

	public static string BytesToHex(Byte[] bytes)
	{
		string res = "";
		for(int i=0;i<bytes.Length;i++)
		{
			res = res + bytes[i].ToString("X2");
		}
		return res;
	}

	public static bool IsHexString(string hexString)
	{
		bool okay = true;
		foreach(char c in hexString)
		{
			if(!IsHexChar(c))
			{
				okay = false;
				break;
			}
		}
		return okay;
	}

	public static bool IsHexChar(char c)
	{
		int iA = Convert.ToInt32('A');
		int i0 = Convert.ToInt32('0');

		c = Char.ToUpper(c);
		int iTest = Convert.ToInt32(c);
		if(iTest >= iA && iTest < (iA + 6))
			return true;
		if(iTest >= i0 && iTest < (i0 + 10))
			return true;
		return false;

	}

	private static byte ConvertToByte(string hex)
	{
		if(hex.Length > 2 || hex.Length <= 0)
			throw new ArgumentException("hex must be 1 or 2 characters in length");
		byte newByte = byte.Parse(hex,System.Globalization.NumberStyles.HexNumber);
		return newByte;
	}
}
