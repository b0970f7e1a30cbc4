/* Stand-in for a card's driver library (USB2833, PCI8606): no card is driven here.
   Built once per card by the Makefile: CARD gives the card's prefix, HANDLE the handle type
   that its declarations take, WITH_DO adds SetDeviceDO for the USB2833 program. The card
   counts as attached when the environment holds <CARD>_DI; its characters give the 8 input
   lines, DI0 first ('1' On, any other Off). */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

#define JOIN2(a, b) a##b
#define JOIN(a, b) JOIN2(a, b)
#define TEXT2(a) #a
#define TEXT(a) TEXT2(a)
#define MEMBER(name) JOIN(CARD, name)

static HANDLE opened = -1;

HANDLE MEMBER(_CreateDevice)(int DeviceLgcID)
{
    if (DeviceLgcID != 0 || getenv(TEXT(CARD) "_DI") == NULL)
        return -1;
    opened = 1;
    return opened;
}

int MEMBER(_GetDeviceDI)(HANDLE hDevice, unsigned char *bDISts)
{
    const char *lines = getenv(TEXT(CARD) "_DI");
    size_t given, i;

    if (hDevice == -1 || hDevice != opened || lines == NULL)
        return 0;
    given = strlen(lines);
    for (i = 0; i < 8; i++)
        bDISts[i] = i < given && lines[i] == '1';
    return 1;
}

#ifdef WITH_DO
static unsigned char outputs[8];

int MEMBER(_SetDeviceDO)(HANDLE hDevice, const unsigned char *bDOSts)
{
    if (hDevice == -1 || hDevice != opened)
        return 0;
    memcpy(outputs, bDOSts, sizeof outputs);
    return 1;
}
#endif

int MEMBER(_ReleaseDevice)(HANDLE hDevice)
{
    if (hDevice == -1 || hDevice != opened)
        return 0;
    opened = -1;
    return 1;
}
