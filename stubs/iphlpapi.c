/* Stand-in for SendARP of Windows' iphlpapi.dll, for running PortObserver under Mono on Linux.
 * Real ARP: an address of one of this machine's interfaces gives that interface's MAC; any
 * other address is looked up in the kernel's neighbour table (/proc/net/arp), after a UDP
 * datagram to it has made the kernel resolve it, waiting up to about 3 seconds. */
#include <arpa/inet.h>
#include <ifaddrs.h>
#include <net/if.h>
#include <netinet/in.h>
#include <stdio.h>
#include <string.h>
#include <sys/socket.h>
#include <unistd.h>

#define NO_ERROR 0
#define ERROR_BAD_NET_NAME 67

/* Reads six bytes written as "aa:bb:cc:dd:ee:ff". */
static int parse_mac(const char *text, unsigned char *mac)
{
    unsigned int b[6];
    if (sscanf(text, "%x:%x:%x:%x:%x:%x", &b[0], &b[1], &b[2], &b[3], &b[4], &b[5]) != 6)
        return 0;
    for (int i = 0; i < 6; i++)
        mac[i] = (unsigned char)b[i];
    return 1;
}

/* The MAC of the interface that holds this address, if it is one of ours. */
static int own_mac(unsigned int ip, unsigned char *mac)
{
    struct ifaddrs *list, *a;
    int found = 0;
    if (getifaddrs(&list) != 0)
        return 0;
    for (a = list; a && !found; a = a->ifa_next) {
        if (!a->ifa_addr || a->ifa_addr->sa_family != AF_INET)
            continue;
        if (((struct sockaddr_in *)a->ifa_addr)->sin_addr.s_addr != ip)
            continue;
        char path[128], text[64];
        snprintf(path, sizeof path, "/sys/class/net/%s/address", a->ifa_name);
        FILE *f = fopen(path, "r");
        if (f) {
            found = fgets(text, sizeof text, f) && parse_mac(text, mac);
            fclose(f);
        }
    }
    freeifaddrs(list);
    return found;
}

/* A complete entry of the kernel's neighbour table for this address. */
static int neighbour_mac(unsigned int ip, unsigned char *mac)
{
    char line[256], addr[64], hw[64];
    unsigned int type, flags;
    int found = 0;
    FILE *f = fopen("/proc/net/arp", "r");
    if (!f)
        return 0;
    fgets(line, sizeof line, f); /* header */
    while (!found && fgets(line, sizeof line, f)) {
        struct in_addr in;
        if (sscanf(line, "%63s 0x%x 0x%x %63s", addr, &type, &flags, hw) == 4 && (flags & 0x2) &&
            inet_pton(AF_INET, addr, &in) == 1 && in.s_addr == ip)
            found = parse_mac(hw, mac);
    }
    fclose(f);
    return found;
}

unsigned int SendARP(unsigned int DestIP, unsigned int SrcIP, void *pMacAddr, unsigned int *PhyAddrLen)
{
    unsigned char mac[6];
    (void)SrcIP;
    int found = own_mac(DestIP, mac) || neighbour_mac(DestIP, mac);
    if (!found) {
        int s = socket(AF_INET, SOCK_DGRAM, 0);
        if (s >= 0) {
            struct sockaddr_in to = {0};
            to.sin_family = AF_INET;
            to.sin_port = htons(9); /* discard */
            to.sin_addr.s_addr = DestIP;
            sendto(s, "", 0, 0, (struct sockaddr *)&to, sizeof to);
            close(s);
        }
        for (int i = 0; i < 30 && !found; i++) {
            usleep(100000);
            found = neighbour_mac(DestIP, mac);
        }
    }
    if (!found)
        return ERROR_BAD_NET_NAME;
    if (*PhyAddrLen < 6)
        return 111; /* ERROR_BUFFER_OVERFLOW */
    memcpy(pMacAddr, mac, 6);
    *PhyAddrLen = 6;
    return NO_ERROR;
}
