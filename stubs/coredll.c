/* Stand-in for the Windows CE library coredll.dll, built as the native libcoredll.so that Mono
   loads for Lib "coredll.dll". It holds only the two functions that Zooomer calls, and answers
   with the device folder as Mono sees it: the folder named "\" in the working directory is the
   device root. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define IOCTL_HAL_REBOOT 0x101003C

/* Writes the folder for a CSIDL number into the caller's buffer, ended by a NUL, as the device
   does; the rest of the buffer stays as it was. Mono hands the buffer over as the string's whole
   length and copies all of it back. */
int SHGetSpecialFolderPath(int hwndOwner, char *lpszPath, int nFolder, int fCreate)
{
    const char *folder;
    size_t length = strlen(lpszPath), used;

    if (nFolder == 38)
        folder = "\\/Program Files";
    else if (nFolder == 36)
        folder = "\\/Windows";
    else
        return 0;
    used = strlen(folder);
    if (used >= length)
        return 0;
    memcpy(lpszPath, folder, used + 1);
    return 1;
}

/* A reset ends every running program: say so and end this one. */
int KernelIoControl(int dwIoControlCode, void *lpInBuf, int nInBufSize, void *lpOutBuf,
                    int nOutBufSize, int lpBytesReturned)
{
    if (dwIoControlCode != IOCTL_HAL_REBOOT)
        return 0;
    printf("coredll stand-in: the device resets\n");
    fflush(stdout);
    exit(0);
}
