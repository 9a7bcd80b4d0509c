/* Stand-in for NetMessageBufferSend of Windows' NETAPI32.dll, for running PortObserver under
 * Mono on Linux: the destination name is resolved and "from: message" is sent to it as one UDP
 * datagram to port 138, the NetBIOS datagram port. Strings come as UTF-16. */
#include <netdb.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <unistd.h>

#define NERR_Success 0
#define NERR_NetworkError 2136
#define NERR_NameNotFound 2273

/* Appends UTF-16 text of n units (or up to a 0 when n < 0) to out as UTF-8. */
static size_t utf8(const uint16_t *in, long n, char *out)
{
    size_t len = 0;
    for (long i = 0; in && (n < 0 ? in[i] != 0 : i < n); i++) {
        uint32_t c = in[i];
        if (c >= 0xD800 && c < 0xDC00 && (n < 0 || i + 1 < n) && in[i + 1] >= 0xDC00 && in[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (in[++i] - 0xDC00);
        if (c < 0x80) {
            out[len++] = (char)c;
        } else if (c < 0x800) {
            out[len++] = (char)(0xC0 | c >> 6);
            out[len++] = (char)(0x80 | (c & 0x3F));
        } else if (c < 0x10000) {
            out[len++] = (char)(0xE0 | c >> 12);
            out[len++] = (char)(0x80 | (c >> 6 & 0x3F));
            out[len++] = (char)(0x80 | (c & 0x3F));
        } else {
            out[len++] = (char)(0xF0 | c >> 18);
            out[len++] = (char)(0x80 | (c >> 12 & 0x3F));
            out[len++] = (char)(0x80 | (c >> 6 & 0x3F));
            out[len++] = (char)(0x80 | (c & 0x3F));
        }
    }
    return len;
}

static long units(const uint16_t *s)
{
    long n = 0;
    while (s && s[n])
        n++;
    return n;
}

unsigned int NetMessageBufferSend(const uint16_t *servername, const uint16_t *msgname, const uint16_t *fromname,
                                  const uint16_t *buf, unsigned int buflen)
{
    (void)servername;
    char *name = malloc(4 * units(msgname) + 1);
    name[utf8(msgname, -1, name)] = 0;
    struct addrinfo hints = {0}, *dest;
    hints.ai_family = AF_INET;
    hints.ai_socktype = SOCK_DGRAM;
    int found = getaddrinfo(name, "138", &hints, &dest) == 0;
    free(name);
    if (!found)
        return NERR_NameNotFound;

    char *text = malloc(4 * (units(fromname) + buflen / 2) + 3);
    size_t len = utf8(fromname, -1, text);
    text[len++] = ':';
    text[len++] = ' ';
    len += utf8(buf, buflen / 2, text + len);
    int s = socket(AF_INET, SOCK_DGRAM, 0);
    int sent = s >= 0 && sendto(s, text, len, 0, dest->ai_addr, dest->ai_addrlen) == (ssize_t)len;
    if (s >= 0)
        close(s);
    free(text);
    freeaddrinfo(dest);
    return sent ? NERR_Success : NERR_NetworkError;
}
