/* Stand-in for FTDI's D2XX driver (FTD2XX.DLL, on Linux libftd2xx.so) and one FT232R adapter
   whose description is "FT232R USB UART", with its TX line wired back to RX (a loopback plug):
   every byte written is queued and read back in order. Only the entry points that the program's
   jobs call; the status codes are those of Module1. Built with gcc into libftd2xx.so. */
#include <string.h>

enum { FT_OK = 0, FT_INVALID_HANDLE = 1, FT_DEVICE_NOT_FOUND = 2, FT_DEVICE_NOT_OPENED = 3 };
enum { DEVICE_HANDLE = 1, QUEUE_SIZE = 65536 };

static int is_open;
static unsigned char queue[QUEUE_SIZE];
static int queued;

static int status_of(int handle)
{
    return (is_open && handle == DEVICE_HANDLE) ? FT_OK : FT_INVALID_HANDLE;
}

int FT_OpenEx(const char *arg1, int arg2, int *handle)
{
    if (strcmp(arg1, "FT232R USB UART") != 0)
        return FT_DEVICE_NOT_FOUND;
    if (is_open)
        return FT_DEVICE_NOT_OPENED;
    is_open = 1;
    queued = 0;
    *handle = DEVICE_HANDLE;
    return FT_OK;
}

int FT_Close(int handle)
{
    int status = status_of(handle);
    if (status == FT_OK)
        is_open = 0;
    return status;
}

int FT_SetBaudRate(int handle, int baud_rate) { return status_of(handle); }
int FT_SetDataCharacteristics(int handle, unsigned char word_length, unsigned char stop_bits,
                              unsigned char parity) { return status_of(handle); }
int FT_SetFlowControl(int handle, short flow_control, unsigned char xon, unsigned char xoff)
{
    return status_of(handle);
}
int FT_SetTimeouts(int handle, int read_timeout, int write_timeout) { return status_of(handle); }

/* Mask bit 1 purges the receive queue; the stand-in has no transmit queue to purge. */
int FT_Purge(int handle, int mask)
{
    int status = status_of(handle);
    if (status == FT_OK && (mask & 1))
        queued = 0;
    return status;
}

int FT_Write(int handle, const char *buffer, int size, int *written)
{
    int status = status_of(handle);
    if (status != FT_OK)
        return status;
    if (size > QUEUE_SIZE - queued)
        size = QUEUE_SIZE - queued;
    memcpy(queue + queued, buffer, size);
    queued += size;
    *written = size;
    return FT_OK;
}

int FT_GetQueueStatus(int handle, int *rx_bytes)
{
    int status = status_of(handle);
    if (status == FT_OK)
        *rx_bytes = queued;
    return status;
}

int FT_GetStatus(int handle, int *rx_bytes, int *tx_bytes, int *events)
{
    int status = status_of(handle);
    if (status == FT_OK) {
        *rx_bytes = queued;
        *tx_bytes = 0;
        *events = 0;
    }
    return status;
}

/* Hands over what is queued, up to size bytes. */
int FT_Read(int handle, char *buffer, int size, int *returned)
{
    int status = status_of(handle);
    if (status != FT_OK)
        return status;
    if (size > queued)
        size = queued;
    memcpy(buffer, queue, size);
    memmove(queue, queue + size, queued - size);
    queued -= size;
    *returned = size;
    return FT_OK;
}
