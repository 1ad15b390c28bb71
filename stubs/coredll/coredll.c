/* Stand-in for the Pocket PC's coredll.dll: only KernelIoControl, which KeySkin calls to soft-reset
   the device. A reset ends every program on the device, so this prints the reset and its control
   code, then ends the process. Built as libCoredll.so by stubs/device/run. */
#include <stdio.h>
#include <stdlib.h>

int KernelIoControl(int code, void *in_buf, int in_size, void *out_buf, int out_size, int *returned)
{
    printf("Soft reset: KernelIoControl(0x%08X)\n", (unsigned) code);
    fflush(stdout);
    exit(0);
}
