/* Stand-in for InternetGetConnectedState of Windows' wininet.dll, for running PortObserver under
 * Mono on Linux. The flags come from the machine: with a default route (in the calling thread's
 * network namespace) it returns 1 with LAN (modem where the route runs over a ppp link),
 * configured, proxy when a proxy is set in the environment, and RAS when pppd is installed;
 * without one it returns 0 with offline. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define MODEM 0x01
#define LAN 0x02
#define PROXY 0x04
#define RAS_INSTALLED 0x10
#define OFFLINE 0x20
#define CONFIGURED 0x40

/* The interface of the default route, empty when there is none. */
static void default_route(char *iface, size_t size)
{
    char line[256], name[64];
    unsigned long dest;
    iface[0] = 0;
    FILE *f = fopen("/proc/thread-self/net/route", "r");
    if (!f)
        f = fopen("/proc/net/route", "r");
    if (!f)
        return;
    fgets(line, sizeof line, f); /* header */
    while (fgets(line, sizeof line, f))
        if (sscanf(line, "%63s %lx", name, &dest) == 2 && dest == 0) {
            snprintf(iface, size, "%s", name);
            break;
        }
    fclose(f);
}

int InternetGetConnectedState(int *lpdwFlags, int dwReserved)
{
    char iface[64];
    (void)dwReserved;
    default_route(iface, sizeof iface);
    if (!iface[0]) {
        *lpdwFlags = OFFLINE;
        return 0;
    }
    int flags = CONFIGURED | (strncmp(iface, "ppp", 3) == 0 ? MODEM : LAN);
    const char *proxies[] = {"http_proxy", "https_proxy", "HTTP_PROXY", "HTTPS_PROXY", "all_proxy", "ALL_PROXY"};
    for (size_t i = 0; i < sizeof proxies / sizeof *proxies; i++)
        if (getenv(proxies[i]) && *getenv(proxies[i]))
            flags |= PROXY;
    if (access("/usr/sbin/pppd", X_OK) == 0 || access("/sbin/pppd", X_OK) == 0)
        flags |= RAS_INSTALLED;
    *lpdwFlags = flags;
    return 1;
}
