/* Stand-in for inet_addr of Windows' wsock32.dll, for running PortObserver under Mono on Linux:
 * a dotted IPv4 address in network byte order, INADDR_NONE when the text is no such address. */
#include <arpa/inet.h>

unsigned int inet_addr(const char *cp)
{
    struct in_addr a;
    return inet_pton(AF_INET, cp, &a) == 1 ? a.s_addr : INADDR_NONE;
}
