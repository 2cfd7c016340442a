/* STAND-IN for wininet.dll's InternetGetConnectedState (a Windows DLL, not here), built as
 * libwininet.so beside the programs: connected (LAN) when a non-loopback network interface is up
 * and running. */
#include <ifaddrs.h>
#include <net/if.h>

int InternetGetConnectedState(unsigned int *flags, unsigned int reserved)
{
    struct ifaddrs *all, *p;
    int up = 0;
    (void)reserved;
    if (getifaddrs(&all) == 0) {
        for (p = all; p; p = p->ifa_next)
            if ((p->ifa_flags & IFF_UP) && (p->ifa_flags & IFF_RUNNING) && !(p->ifa_flags & IFF_LOOPBACK))
                up = 1;
        freeifaddrs(all);
    }
    *flags = up ? 2 : 0; /* INTERNET_CONNECTION_LAN */
    return up;
}
