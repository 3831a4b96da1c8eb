/* Stand-in for the GC application (WELMELIO APP.exe, GCC XFER.exe): a host program that cannot
   run here. It does nothing and runs until it is killed. */
#include <unistd.h>

int main(void)
{
	for (;;)
		pause();
}
