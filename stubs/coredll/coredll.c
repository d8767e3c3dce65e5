/*
 * coredll.c - stand-in for coredll.dll, the Windows CE system library, built as libcoredll.so
 * (coredll.targets). Mono finds it through the dllmap entries in IxnoLor.exe.config
 * (src/App.config): coredll.dll and coredll -> libcoredll.so.
 *
 * Only the entry points the program declares are here (grep -i coredll in src/):
 *   GetDiskFreeSpaceEx   RadSqlHelper.vb  DllImport, CharSet.Auto, String + 3 x ByRef ULong -> Boolean
 *   GlobalMemoryStatus   About.vb         Declare, ByRef MEMORY_STATUS (8 x 32-bit)
 *   SetLocalTime         DeviceDateTime.vb Declare, ByRef SYSTEMTIME (8 x 16-bit) -> Boolean
 *   SipShowIM            Sip.vb           DllImport, Integer -> Integer
 *   SipGetInfo/SipSetInfo Sip.vb          DllImport, ByRef SIPINFO -> Boolean
 *   SetSystemPowerState  WarmBoot.vb      DllImport, String, Integer, Integer -> Integer
 *   KernelIoControl      WarmBoot.vb      Declare, Integer, IntPtr, Integer, IntPtr, Integer,
 *                                         ByRef Integer -> Integer
 *
 * What it does on this machine:
 *   - GetDiskFreeSpaceEx and GlobalMemoryStatus answer with this machine's figures (statvfs,
 *     sysinfo and /proc/meminfo).
 *   - The device calls (soft keyboard, warm boot, suspend, set the clock) succeed and change
 *     nothing here: no reboot, no suspend, the system clock is left alone.
 *
 * Strings: on Linux, Mono marshals a String of a DllImport with CharSet.Auto or Ansi (and of a VB
 * Declare with no charset word) as UTF-8 and binds the plain name, so GetDiskFreeSpaceEx takes
 * UTF-8.
 *
 * Boolean results are 32-bit Win32 BOOLs (TRUE = 1, FALSE = 0). On failure errno is left set,
 * which Mono reports as Marshal.GetLastWin32Error for SetLastError declarations.
 */

#include <errno.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/statvfs.h>
#include <sys/sysinfo.h>

typedef int32_t BOOL;
typedef uint32_t DWORD;
typedef uint16_t WORD;

#define TRUE 1
#define FALSE 0

#define EXPORT __attribute__((visibility("default")))

/* ---------------------------------------------------------------------------------------------
 * GetDiskFreeSpaceEx
 * ------------------------------------------------------------------------------------------- */

/*
 * Answers for the file system holding szPath. A folder that does not exist here (the CE stores
 * \IPSM, \Flash File Store ...) is answered for the nearest existing folder above it: the file
 * system it would be made on. szPath is changed in place.
 */
static int pvte_statvfs_nearest(char *szPath, struct statvfs *pStat)
{
    for (;;) {
        if (statvfs(szPath, pStat) == 0)
            return 0;
        if (errno != ENOENT && errno != ENOTDIR)
            return -1;

        size_t nLength = strlen(szPath);
        while (nLength > 1 && szPath[nLength - 1] == '/')
            szPath[--nLength] = '\0';

        char *pSlash = strrchr(szPath, '/');
        if (pSlash == NULL) {
            /* relative name: its parent is the current folder */
            if (strcmp(szPath, ".") == 0)
                return -1;
            strcpy(szPath, ".");
        } else if (pSlash == szPath) {
            if (szPath[1] == '\0')
                return -1;
            szPath[1] = '\0';
        } else {
            *pSlash = '\0';
        }
    }
}

/* szPath (UTF-8, may be NULL) -> malloc'd Unix path: backslashes become slashes, empty is "/". */
static char *pvte_unix_path(const char *szPath)
{
    if (szPath == NULL || szPath[0] == '\0')
        szPath = "/";
    char *szUnix = strdup(szPath);
    if (szUnix == NULL)
        return NULL;
    for (char *p = szUnix; *p != '\0'; p++) {
        if (*p == '\\')
            *p = '/';
    }
    return szUnix;
}

static BOOL pvte_disk_free_space(const char *szPath, uint64_t *pFreeBytesAvailable,
                                 uint64_t *pTotalNumberOfBytes, uint64_t *pTotalNumberOfFreeBytes)
{
    char *szUnix = pvte_unix_path(szPath);
    if (szUnix == NULL) {
        errno = ENOMEM;
        return FALSE;
    }

    struct statvfs stat;
    int nResult = pvte_statvfs_nearest(szUnix, &stat);
    int nError = errno;
    free(szUnix);
    if (nResult != 0) {
        errno = nError;
        return FALSE;
    }

    uint64_t nBlockSize = stat.f_frsize != 0 ? (uint64_t)stat.f_frsize : (uint64_t)stat.f_bsize;
    if (pFreeBytesAvailable != NULL)
        *pFreeBytesAvailable = (uint64_t)stat.f_bavail * nBlockSize;
    if (pTotalNumberOfBytes != NULL)
        *pTotalNumberOfBytes = (uint64_t)stat.f_blocks * nBlockSize;
    if (pTotalNumberOfFreeBytes != NULL)
        *pTotalNumberOfFreeBytes = (uint64_t)stat.f_bfree * nBlockSize;
    return TRUE;
}

/* The program's declaration: CharSet.Auto, which Mono passes as UTF-8 on Linux. */
EXPORT BOOL GetDiskFreeSpaceEx(const char *lpDirectoryName, uint64_t *lpFreeBytesAvailable,
                               uint64_t *lpTotalNumberOfBytes, uint64_t *lpTotalNumberOfFreeBytes)
{
    return pvte_disk_free_space(lpDirectoryName, lpFreeBytesAvailable, lpTotalNumberOfBytes,
                                lpTotalNumberOfFreeBytes);
}

/* ---------------------------------------------------------------------------------------------
 * GlobalMemoryStatus
 * ------------------------------------------------------------------------------------------- */

/* CE's MEMORYSTATUS: all DWORDs (About.vb MEMORY_STATUS), 32 bytes. */
typedef struct {
    DWORD dwLength;
    DWORD dwMemoryLoad;
    DWORD dwTotalPhys;
    DWORD dwAvailPhys;
    DWORD dwTotalPageFile;
    DWORD dwAvailPageFile;
    DWORD dwTotalVirtual;
    DWORD dwAvailVirtual;
} MEMORYSTATUS;
_Static_assert(sizeof(MEMORYSTATUS) == 32, "MEMORYSTATUS must match About.vb MEMORY_STATUS");

/*
 * Byte counts are capped at 2 GiB - 1, as the 32-bit API does for a process that is not "large
 * address aware": the fields are 32 bits and About.vb reads dwAvailPhys as a signed Int32.
 */
#define MEMORY_CAP 0x7FFFFFFFu

static DWORD pvte_cap(uint64_t nBytes)
{
    return nBytes > MEMORY_CAP ? MEMORY_CAP : (DWORD)nBytes;
}

/* MemAvailable from /proc/meminfo in bytes, or 0 if it cannot be read. */
static uint64_t pvte_mem_available(void)
{
    FILE *pFile = fopen("/proc/meminfo", "r");
    if (pFile == NULL)
        return 0;
    char szLine[256];
    unsigned long long nKiB = 0;
    while (fgets(szLine, sizeof szLine, pFile) != NULL) {
        if (sscanf(szLine, "MemAvailable: %llu kB", &nKiB) == 1)
            break;
        nKiB = 0;
    }
    fclose(pFile);
    return (uint64_t)nKiB * 1024u;
}

EXPORT void GlobalMemoryStatus(MEMORYSTATUS *lpBuffer)
{
    if (lpBuffer == NULL)
        return;

    struct sysinfo info;
    memset(&info, 0, sizeof info);
    sysinfo(&info);
    uint64_t nUnit = info.mem_unit != 0 ? info.mem_unit : 1;

    uint64_t nTotalPhys = (uint64_t)info.totalram * nUnit;
    uint64_t nAvailPhys = pvte_mem_available();
    if (nAvailPhys == 0 || nAvailPhys > nTotalPhys)
        nAvailPhys = ((uint64_t)info.freeram + (uint64_t)info.bufferram) * nUnit;
    uint64_t nTotalSwap = (uint64_t)info.totalswap * nUnit;
    uint64_t nFreeSwap = (uint64_t)info.freeswap * nUnit;

    lpBuffer->dwLength = sizeof(MEMORYSTATUS);
    lpBuffer->dwMemoryLoad =
        nTotalPhys != 0 ? (DWORD)((nTotalPhys - nAvailPhys) * 100 / nTotalPhys) : 0;
    lpBuffer->dwTotalPhys = pvte_cap(nTotalPhys);
    lpBuffer->dwAvailPhys = pvte_cap(nAvailPhys);
    /* the page file figures are the commit limit: memory plus swap */
    lpBuffer->dwTotalPageFile = pvte_cap(nTotalPhys + nTotalSwap);
    lpBuffer->dwAvailPageFile = pvte_cap(nAvailPhys + nFreeSwap);
    /* a 64-bit process's address space is far beyond 32 bits: both report the cap */
    lpBuffer->dwTotalVirtual = MEMORY_CAP;
    lpBuffer->dwAvailVirtual = MEMORY_CAP;
}

/* ---------------------------------------------------------------------------------------------
 * SetLocalTime
 * ------------------------------------------------------------------------------------------- */

/* DeviceDateTime.vb SYSTEMTIME: eight 16-bit fields. */
typedef struct {
    WORD wYear;
    WORD wMonth;
    WORD wDayOfWeek;
    WORD wDay;
    WORD wHour;
    WORD wMinute;
    WORD wSecond;
    WORD wMilliseconds;
} SYSTEMTIME;
_Static_assert(sizeof(SYSTEMTIME) == 16, "SYSTEMTIME must match DeviceDateTime.vb");

/* Checks the date and time and succeeds; the machine's clock is not changed. */
EXPORT BOOL SetLocalTime(const SYSTEMTIME *lpSystemTime)
{
    if (lpSystemTime == NULL || lpSystemTime->wYear < 1601 || lpSystemTime->wMonth < 1 ||
        lpSystemTime->wMonth > 12 || lpSystemTime->wDay < 1 || lpSystemTime->wDay > 31 ||
        lpSystemTime->wHour > 23 || lpSystemTime->wMinute > 59 || lpSystemTime->wSecond > 59 ||
        lpSystemTime->wMilliseconds > 999) {
        errno = EINVAL;
        return FALSE;
    }
    return TRUE;
}

/* ---------------------------------------------------------------------------------------------
 * Soft input panel (SIP)
 * ------------------------------------------------------------------------------------------- */

#define SIPF_ON 0x00000001u

typedef struct {
    int32_t left;
    int32_t top;
    int32_t right;
    int32_t bottom;
} RECT;

/*
 * Sip.vb SIPINFO, 48 bytes. pvImData is a pointer on CE (32-bit) and Sip.vb declares it Integer,
 * so it is 32 bits here too.
 */
typedef struct {
    DWORD cbSize;
    DWORD fdwFlags;
    RECT rcVisibleDesktop;
    RECT rcSipRect;
    DWORD dwImDataSize;
    uint32_t pvImData;
} SIPINFO;
_Static_assert(sizeof(SIPINFO) == 48, "SIPINFO must match Sip.vb");

/*
 * There is no soft keyboard here: the calls only keep what was set, so SipGetInfo reports the last
 * SipShowIM state and the rectangles last given to SipSetInfo (zero at start).
 */
static DWORD mnSipFlags = 0;
static RECT mrcVisibleDesktop = {0, 0, 0, 0};
static RECT mrcSipRect = {0, 0, 0, 0};

EXPORT BOOL SipShowIM(DWORD dwFlag)
{
    if (dwFlag & SIPF_ON)
        mnSipFlags |= SIPF_ON;
    else
        mnSipFlags &= ~SIPF_ON;
    return TRUE;
}

EXPORT BOOL SipGetInfo(SIPINFO *pSipInfo)
{
    if (pSipInfo == NULL || pSipInfo->cbSize < sizeof(SIPINFO)) {
        errno = EINVAL;
        return FALSE;
    }
    pSipInfo->fdwFlags = mnSipFlags;
    pSipInfo->rcVisibleDesktop = mrcVisibleDesktop;
    pSipInfo->rcSipRect = mrcSipRect;
    pSipInfo->dwImDataSize = 0;
    pSipInfo->pvImData = 0;
    return TRUE;
}

EXPORT BOOL SipSetInfo(SIPINFO *pSipInfo)
{
    if (pSipInfo == NULL || pSipInfo->cbSize < sizeof(SIPINFO)) {
        errno = EINVAL;
        return FALSE;
    }
    mrcVisibleDesktop = pSipInfo->rcVisibleDesktop;
    mrcSipRect = pSipInfo->rcSipRect;
    return TRUE;
}

/* ---------------------------------------------------------------------------------------------
 * Power and kernel calls (warm boot, suspend)
 * ------------------------------------------------------------------------------------------- */

/* Succeeds (ERROR_SUCCESS) without resetting or suspending anything. psState is not read. */
EXPORT DWORD SetSystemPowerState(const char *psState, DWORD StateFlags, DWORD Options)
{
    (void)psState;
    (void)StateFlags;
    (void)Options;
    return 0;
}

/* WarmBoot.vb: CTL_CODE(&H101, &HF, 0, 0) */
#define IOCTL_HAL_REBOOT 0x0101003Cu

/*
 * IOCTL_HAL_REBOOT succeeds without rebooting; no other control code is known here, and those
 * fail (EINVAL).
 */
EXPORT BOOL KernelIoControl(DWORD dwIoControlCode, void *lpInBuf, DWORD nInBufSize,
                            void *lpOutBuf, DWORD nOutBufSize, DWORD *lpBytesReturned)
{
    (void)lpInBuf;
    (void)nInBufSize;
    (void)lpOutBuf;
    (void)nOutBufSize;
    if (lpBytesReturned != NULL)
        *lpBytesReturned = 0;
    if (dwIoControlCode != IOCTL_HAL_REBOOT) {
        errno = EINVAL;
        return FALSE;
    }
    return TRUE;
}
