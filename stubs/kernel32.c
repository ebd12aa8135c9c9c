/* Stand-in for the one kernel32 call the program makes on Mono: GetTickCount.
 * Built by src/pblock.vbproj as libkernel32.so and libKernel32.so beside pblock.exe.
 * Returns milliseconds from a monotonic clock as an unsigned 32-bit value, wrapping
 * like the Windows call. */
#include <stdint.h>
#include <time.h>

uint32_t GetTickCount(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (uint32_t)(ts.tv_sec * 1000ULL + ts.tv_nsec / 1000000ULL);
}
