/* Stand-in for kernel32's GetVolumeInformationA, for running CadenzoDLL under Mono on Linux.
 * Not Windows: it fills what the caller asks for from the volume that holds the root "/".
 * The serial number is the file system id (statvfs f_fsid), or the device number of "/"
 * where that is 0. Build: gcc -shared -fPIC -o libkernel32.so kernel32.c */
#include <string.h>
#include <sys/stat.h>
#include <sys/statvfs.h>

static void copy_text(char *buf, unsigned int size, const char *text)
{
    if (buf == NULL || size == 0) return;
    strncpy(buf, text, size - 1);
    buf[size - 1] = '\0';
}

int GetVolumeInformationA(const char *root, char *volName, unsigned int volNameSize,
                          unsigned int *serial, unsigned int *maxComponentLength,
                          unsigned int *fsFlags, char *fsName, unsigned int fsNameSize)
{
    struct statvfs vfs;
    struct stat st;
    (void)root;
    if (statvfs("/", &vfs) != 0) return 0;
    if (serial != NULL) {
        unsigned int id = (unsigned int)vfs.f_fsid;
        if (id == 0 && stat("/", &st) == 0) id = (unsigned int)st.st_dev;
        *serial = id;
    }
    if (maxComponentLength != NULL) *maxComponentLength = (unsigned int)vfs.f_namemax;
    if (fsFlags != NULL) *fsFlags = 0;
    copy_text(volName, volNameSize, "");
    copy_text(fsName, fsNameSize, "linux");
    return 1;
}
