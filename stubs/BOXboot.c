/* Stand-in for BOXboot.dll, the box maker's serial-port library, and for the box at the other end
   of the cable, with the calls that RalmeNia makes. Mono loads it as libBOXboot.so from the
   program's folder.
   The box sits on the port named by BOXBOOT_PORT (COM1 when unset) and talks at BOXBOOT_BITRATE
   (115200 when unset); on another port or bit rate nothing answers. A pulse on RTS puts it in its
   boot loader, which then shows on CTS. While BOXBOOT_OFF is set, the box is switched off and
   answers no packet. When BOXBOOT_FLASH names a file, CloseBOX writes the box's flash into it. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define FLASH_SIZE 0x20000
#define FLASH_START 0x800
#define FRAME 128
#define PORTS 8

static struct {
    int open, wired, rts, boot;
} port[PORTS]; /* handle h is port[h - 1] */

static unsigned char flash[FLASH_SIZE];
static int next_addr = FLASH_START, in_order = 1;

static void __attribute__((constructor)) power_on(void)
{
    memset(flash, 0xFF, FLASH_SIZE);
}

static int valid(int h)
{
    return h > 0 && h <= PORTS && port[h - 1].open;
}

short DllVer(void)
{
    return 1025;
}

int OpenBOX(const char *com, int rate, int timeout)
{
    const char *box = getenv("BOXBOOT_PORT"), *speed = getenv("BOXBOOT_BITRATE");
    int h;

    if (strncasecmp(com, "COM", 3) != 0 || !com[3] || strspn(com + 3, "0123456789") != strlen(com + 3))
        return -1;
    for (h = 0; h < PORTS && port[h].open; h++)
        ;
    if (h == PORTS)
        return -2;
    port[h].open = 1;
    port[h].wired = strcasecmp(com, box ? box : "COM1") == 0 && rate == (speed ? atoi(speed) : 115200);
    port[h].rts = port[h].boot = 0;
    return h + 1;
}

short CloseBOX(int h)
{
    const char *name = getenv("BOXBOOT_FLASH");
    FILE *f;

    if (!valid(h))
        return -1;
    port[h - 1].open = 0;
    if (name && (f = fopen(name, "wb"))) {
        fwrite(flash, 1, FLASH_SIZE, f);
        fclose(f);
    }
    return 1;
}

short Set_RTS(int h)
{
    if (!valid(h))
        return -1;
    port[h - 1].rts = 1;
    return 1;
}

short Clr_RTS(int h)
{
    if (!valid(h))
        return -1;
    if (port[h - 1].rts && port[h - 1].wired)
        port[h - 1].boot = 1;
    port[h - 1].rts = 0;
    return 1;
}

short Get_CTS(int h)
{
    if (!valid(h))
        return -1;
    return port[h - 1].boot;
}

/* Sends count bytes; the box's reply, at most limit bytes, overwrites the packet. Byte 0 is the
   command: 0 version, 1 erase, 2 write a frame, 3 verify. */
short SendGetPacket(int h, unsigned char *packet, short count, short limit)
{
    unsigned char reply[4] = {packet[0], 0};
    int n = 2, addr;

    if (!valid(h))
        return -1;
    if (!port[h - 1].wired || getenv("BOXBOOT_OFF") || count < 1)
        return 0;
    switch (packet[0]) {
    case 0: /* version 9.7: minor, then major */
        reply[1] = 2;
        reply[2] = 7;
        reply[3] = 9;
        n = 4;
        break;
    case 1:
        memset(flash, 0xFF, FLASH_SIZE);
        next_addr = FLASH_START;
        in_order = 1;
        break;
    case 2: /* address low byte first, then 132 bytes of which the first 128 are kept */
        addr = packet[2] | packet[3] << 8 | packet[4] << 16;
        if (addr + FRAME > FLASH_SIZE)
            return -2;
        memcpy(flash + addr, packet + 5, FRAME);
        in_order &= addr == next_addr;
        next_addr = addr + FRAME;
        break;
    case 3: /* 0 when the frames since the erase came in order from FLASH_START with no gap */
        reply[1] = !in_order;
        break;
    default:
        return 0;
    }
    if (n > limit)
        n = limit;
    memcpy(packet, reply, n);
    return n;
}
