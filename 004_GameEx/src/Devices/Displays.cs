using System;

namespace GameEx
{
	public partial class BPP440 : LCDDevice
	{
	}

	public partial class CrystalFontz631 : LCDDevice
	{
	}

	public partial class CrystalFontz632 : LCDDevice
	{
	}

	public partial class ProLite : LCDDevice
	{
	}

	public partial class PJRC : LCDDevice
	{
		public int LCDFont = 3;
		public int ScrollSpeed = 4;

		public PJRC()
		{
			LCDSize = LCDSizeType.Size24x8;
		}
	}
}
