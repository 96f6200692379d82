/*
 * Stand-in for the Windows DLL functions EvdeRix declares (wininet InternetGetConnectedState,
 * kernel32 WriteProfileStringA, user32 SendMessageA), mapped to this library by Mono's dllmap.
 * Build: gcc -shared -fPIC -o libwinstub.so winstub.c
 */
#include <ifaddrs.h>
#include <net/if.h>
#include <spawn.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/socket.h>
#include <sys/wait.h>

extern char **environ;

#define INTERNET_CONNECTION_LAN 0x02

/* Connected when a non-loopback interface is up and running with an IP address.
 * WINSTUB_OFFLINE=1 reports offline whatever the network. */
int InternetGetConnectedState(int *flags, int reserved)
{
    struct ifaddrs *list, *a;
    const char *off = getenv("WINSTUB_OFFLINE");
    int connected = 0;

    (void)reserved;
    if (!(off && strcmp(off, "1") == 0) && getifaddrs(&list) == 0) {
        for (a = list; a; a = a->ifa_next)
            if (a->ifa_addr && (a->ifa_addr->sa_family == AF_INET || a->ifa_addr->sa_family == AF_INET6)
                && (a->ifa_flags & IFF_UP) && (a->ifa_flags & IFF_RUNNING) && !(a->ifa_flags & IFF_LOOPBACK))
                connected = 1;
        freeifaddrs(list);
    }
    if (flags)
        *flags = connected ? INTERNET_CONNECTION_LAN : 0;
    return connected;
}

/* [windows] device = "name,driver,port" sets the CUPS default printer (lpadmin -d name).
 * Nothing else is kept; other keys report failure. */
long long WriteProfileStringA(char *section, char *key, char *value)
{
    char name[256];
    char *argv[] = { "lpadmin", "-d", name, NULL };
    size_t len;
    pid_t pid;
    int status;

    if (!section || !key || !value || strcasecmp(section, "windows") != 0 || strcasecmp(key, "device") != 0)
        return 0;
    len = strcspn(value, ",");
    if (len == 0 || len >= sizeof name)
        return 0;
    memcpy(name, value, len);
    name[len] = '\0';
    if (posix_spawnp(&pid, "lpadmin", NULL, NULL, argv, environ) != 0 || waitpid(pid, &status, 0) < 0)
        return 0;
    return WIFEXITED(status) && WEXITSTATUS(status) == 0;
}

/* No windows to tell of the change: the message is dropped. */
long long SendMessageA(long long hwnd, long long msg, long long wparam, char *lparam)
{
    (void)hwnd; (void)msg; (void)wparam; (void)lparam;
    return 0;
}
