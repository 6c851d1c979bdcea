using System.Runtime.InteropServices;

namespace RalriVo.OKC
{
    /// <summary>
    /// A 43-byte record: 20 plus four 4-byte versions put AppStatus at offset 36, AppId at 37,
    /// AppType at 39 and Reserved at 40. Byte fields need no alignment, so there is no padding.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 43)]
    struct _OKCApp	// 정보용
	{
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 20)]
		public byte[] ProcName;    // 프로그램 이름
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)]
		public byte[] VersMS;      // 서명된 버젼
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)]
		public byte[] VersLS;      // 서명된 버젼
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)]
		public byte[] VersMSLocal; // 캐쉬카드 실행 OKC 소프트웨어 버젼
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)]
		public byte[] VersLSLocal; // 캐쉬카드 실행 OKC 소프트웨어 버젼
		[MarshalAs(UnmanagedType.U1)]
		public byte AppStatus;     // Application 상태
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
		public byte[] AppId;       // Application.Id
		[MarshalAs(UnmanagedType.U1)]
		public byte AppType;       // Application 종류
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)]
		public byte[] Reserved;    // Reserved
	}	// total of 43 byte
}
