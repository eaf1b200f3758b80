/* Stand-in for the kernel32.dll function that frmReg1 declares (GetVolumeInformationA), built as
   libkernel32.so beside the program, where Mono finds it. */
#include <sys/statvfs.h>

/* Fills the serial number from the file system id of the root path and returns 1, or returns 0
   when the path can't be read. The name buffers are left as they are. */
int GetVolumeInformationA(const char *root, char *volumeName, int volumeNameSize, int *serial,
                          int *maxComponentLength, int *fileSystemFlags, char *fileSystemName,
                          int fileSystemNameSize)
{
    struct statvfs st;
    (void)volumeName; (void)volumeNameSize; (void)fileSystemName; (void)fileSystemNameSize;
    if (root == 0 || statvfs(root, &st) != 0)
        return 0;
    *serial = (int)st.f_fsid;
    *maxComponentLength = (int)st.f_namemax;
    *fileSystemFlags = 0;
    return 1;
}
