using System.CodeDom.Compiler;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Desktop_Relay
{
	[StandardModule()]
	internal sealed class Globals
	{

		public static int PC2GCCount;

		public static int GC2PCCount;
	}
}
