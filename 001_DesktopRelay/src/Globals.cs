/*
 * Byte counters for the two relay directions, reset on each connection and updated by the relay
 * threads.
 */
namespace Desktop_Relay
{
	internal static class Globals
	{

		public static int PC2GCCount;

		public static int GC2PCCount;
	}
}
