/*
 * Stand-in (stubs/) for the device's Bluetooth drivers that bluetooth.vb loads by DllImport:
 * UniServer.dll, the Bluetooth serial printer, and BthUtil.dll, the radio. The build puts this one
 * library beside the program under each name the program uses.
 *
 * The radio state is the number in RADIO_FILE, 0 off and 1 on; the SystemState stand-in watches
 * the same file. The printer is reached only with the radio on and a 12-character MAC address;
 * what is sent to it is appended to PRINTER_FILE with that address in the name.
 */
#include <stdio.h>
#include <string.h>

#define RADIO_FILE "/program files/quamebex/bthmode.txt"
#define PRINTER_FILE "/program files/quamebex/printer-%s.txt"
#define PRINTER_PORT 8

static char printer_mac[13];

int BthGetMode(int *mode)
{
    FILE *f = fopen(RADIO_FILE, "r");
    *mode = 0;
    if (f == NULL)
        return 0;
    if (fscanf(f, "%d", mode) != 1)
        *mode = 0;
    fclose(f);
    return 0;
}

int BthSetMode(int mode)
{
    FILE *f = fopen(RADIO_FILE, "w");
    if (f == NULL)
        return 1;
    fprintf(f, "%d\n", mode);
    fclose(f);
    return 0;
}

/* Connects to the printer at mac and gives its serial port; NULL when it can't be reached. */
void *uniLoadBTPort2(const char *mac, unsigned int *port)
{
    int mode;
    BthGetMode(&mode);
    if (mode != 1 || mac == NULL || strlen(mac) != 12)
        return NULL;
    strcpy(printer_mac, mac);
    *port = PRINTER_PORT;
    return printer_mac;
}

unsigned int uniUnloadBTPort(void *device)
{
    return device == printer_mac ? 0 : 1;
}

void *uniOpenComport(unsigned int port, unsigned int baud)
{
    char path[128];
    (void)baud;
    if (port != PRINTER_PORT || printer_mac[0] == '\0')
        return NULL;
    snprintf(path, sizeof path, PRINTER_FILE, printer_mac);
    return fopen(path, "ab");
}

unsigned int uniCloseComport(void *port)
{
    return port != NULL && fclose((FILE *)port) == 0 ? 0 : 1;
}

/* Returns 0 once every byte is written. */
unsigned int uniComSend(void *port, const unsigned char *buffer, unsigned int count)
{
    if (port == NULL || fwrite(buffer, 1, count, (FILE *)port) != count)
        return 1;
    return fflush((FILE *)port) == 0 ? 0 : 1;
}
