/* Stand-in for FTDI's D2XX driver (FTD2XX.DLL) and the USB board with 8 relays and 8 inputs,
   for building and trying DalroDor where neither is present. Built as libFTD2XX.DLL.so, a
   name that Mono probes for "FTD2XX.DLL".
   The boards come from the environment variable FTD2XX_BOARDS, read at each call: for each
   board "serial,description,inputs" (inputs: the board's input byte in decimal), boards
   separated by ";". Unset or empty: no board connected. As with the driver, a board opens once
   until it is closed, and one taken out of the list while open fails its calls. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FT_OK 0
#define FT_INVALID_HANDLE 1
#define FT_DEVICE_NOT_FOUND 2
#define FT_DEVICE_NOT_OPENED 3
#define FT_IO_ERROR 4
#define FT_INSUFFICIENT_RESOURCES 5
#define FT_INVALID_PARAMETER 6
#define FT_LIST_NUMBER_ONLY 0x80000000u
#define FT_LIST_BY_INDEX 0x40000000u
#define FT_OPEN_BY_SERIAL_NUMBER 1
#define FT_OPEN_BY_DESCRIPTION 2
#define MAX_BOARDS 16

typedef struct { char serial[16]; char description[64]; int inputs; } board;

/* An open board: the command it is taking in and the answers waiting to be read. */
typedef struct { int open; char serial[16]; char command[64]; int command_length; char answers[256]; int answer_length; } port;
static port ports[MAX_BOARDS];

/* Each board's relay byte, by serial number, kept for the life of the process. */
typedef struct relay_store { char serial[16]; unsigned char relays; struct relay_store *next; } relay_store;
static relay_store *relay_stores;

static int list_boards(board *boards)
{
    const char *setting = getenv("FTD2XX_BOARDS");
    char copy[MAX_BOARDS * 96], *rest, *entry;
    int count = 0;

    snprintf(copy, sizeof copy, "%s", setting ? setting : "");
    for (entry = strtok_r(copy, ";", &rest); entry && count < MAX_BOARDS; entry = strtok_r(NULL, ";", &rest)) {
        boards[count].inputs = 0;
        if (sscanf(entry, "%15[^,],%63[^,],%d", boards[count].serial, boards[count].description, &boards[count].inputs) >= 2)
            count++;
    }
    return count;
}

int FT_ListDevices(void *arg1, void *arg2, unsigned int flags)
{
    board boards[MAX_BOARDS];
    int count = list_boards(boards);
    size_t index = (size_t)arg1;

    if (flags & FT_LIST_NUMBER_ONLY) {
        *(unsigned int *)arg1 = count;
        return FT_OK;
    }
    if (!(flags & FT_LIST_BY_INDEX))
        return FT_INVALID_PARAMETER;
    if (index >= (size_t)count)
        return FT_DEVICE_NOT_FOUND;
    if ((flags & 0xff) == FT_OPEN_BY_SERIAL_NUMBER)
        strcpy(arg2, boards[index].serial);
    else if ((flags & 0xff) == FT_OPEN_BY_DESCRIPTION)
        strcpy(arg2, boards[index].description);
    else
        return FT_INVALID_PARAMETER;
    return FT_OK;
}

static int find_board(const board *boards, int count, const char *serial)
{
    int index;

    for (index = 0; index < count; index++)
        if (serial && strcmp(boards[index].serial, serial) == 0)
            return index;
    return -1;
}

static unsigned char *relays_of(const char *serial)
{
    relay_store *store;

    for (store = relay_stores; store; store = store->next)
        if (strcmp(store->serial, serial) == 0)
            return &store->relays;
    store = calloc(1, sizeof *store);
    strcpy(store->serial, serial);
    store->next = relay_stores;
    relay_stores = store;
    return &store->relays;
}

static port *port_of(void *handle)
{
    size_t index = (size_t)handle - 1;

    return index < MAX_BOARDS && ports[index].open ? &ports[index] : NULL;
}

/* FT_OK for an open board that is still connected; one taken out of the list fails. */
static int checked(void *handle)
{
    port *port = port_of(handle);
    board boards[MAX_BOARDS];

    if (!port)
        return FT_INVALID_HANDLE;
    return find_board(boards, list_boards(boards), port->serial) < 0 ? FT_IO_ERROR : FT_OK;
}

int FT_OpenEx(void *serial, unsigned int flags, void **handle)
{
    board boards[MAX_BOARDS];
    int index = find_board(boards, list_boards(boards), serial), slot;

    if (flags != FT_OPEN_BY_SERIAL_NUMBER)
        return FT_INVALID_PARAMETER;
    if (index < 0)
        return FT_DEVICE_NOT_FOUND;
    for (slot = 0; slot < MAX_BOARDS; slot++)
        if (ports[slot].open && strcmp(ports[slot].serial, boards[index].serial) == 0)
            return FT_DEVICE_NOT_OPENED;
    for (slot = 0; slot < MAX_BOARDS && ports[slot].open; slot++)
        ;
    if (slot == MAX_BOARDS)
        return FT_INSUFFICIENT_RESOURCES;
    memset(&ports[slot], 0, sizeof ports[slot]);
    ports[slot].open = 1;
    strcpy(ports[slot].serial, boards[index].serial);
    *handle = (void *)(size_t)(slot + 1);
    return FT_OK;
}

int FT_Close(void *handle)
{
    port *port = port_of(handle);

    if (!port)
        return FT_INVALID_HANDLE;
    port->open = 0;
    return FT_OK;
}

int FT_ResetDevice(void *handle) { return checked(handle); }
int FT_SetBaudRate(void *handle, unsigned int baud_rate) { return checked(handle); }
int FT_SetDataCharacteristics(void *handle, unsigned char bits, unsigned char stop_bits, unsigned char parity) { return checked(handle); }
int FT_SetFlowControl(void *handle, unsigned short flow, unsigned char xon, unsigned char xoff) { return checked(handle); }

int FT_Purge(void *handle, unsigned int mask)
{
    port *port = port_of(handle);
    int status = checked(handle);

    if (status != FT_OK)
        return status;
    port->command_length = port->answer_length = 0;
    return FT_OK;
}

/* Carries out a whole command as the board does: "r<n>" sets the relays to n; "s0" answers with
   the relays and "i0" with the inputs, as the command, CR LF, the value in decimal, CR LF. */
static void carry_out(port *port)
{
    int value, room, length;

    if (port->command[0] == 'r') {
        *relays_of(port->serial) = atoi(port->command + 1);
        return;
    }
    if (strcmp(port->command, "s0") == 0)
        value = *relays_of(port->serial);
    else if (strcmp(port->command, "i0") == 0) {
        board boards[MAX_BOARDS];
        int index = find_board(boards, list_boards(boards), port->serial);

        value = index < 0 ? 0 : boards[index].inputs;
    } else
        return;
    room = sizeof port->answers - port->answer_length;
    length = snprintf(port->answers + port->answer_length, room, "%s\r\n%d\r\n", port->command, value);
    if (length < room)
        port->answer_length += length;
}

int FT_Write(void *handle, const char *buffer, unsigned int count, unsigned int *written)
{
    port *port = port_of(handle);
    unsigned int index;
    int status = checked(handle);

    if (status != FT_OK)
        return status;
    for (index = 0; index < count; index++) {
        if (buffer[index] != '\r') {
            if (port->command_length < (int)sizeof port->command - 1)
                port->command[port->command_length++] = buffer[index];
            continue;
        }
        port->command[port->command_length] = 0;
        carry_out(port);
        port->command_length = 0;
    }
    *written = count;
    return FT_OK;
}

int FT_GetQueueStatus(void *handle, unsigned int *count)
{
    port *port = port_of(handle);
    int status = checked(handle);

    if (status != FT_OK)
        return status;
    *count = port->answer_length;
    return FT_OK;
}

int FT_Read(void *handle, char *buffer, unsigned int count, unsigned int *returned)
{
    port *port = port_of(handle);
    int status = checked(handle);

    if (status != FT_OK)
        return status;
    if (count > (unsigned int)port->answer_length)
        count = port->answer_length;
    memcpy(buffer, port->answers, count);
    port->answer_length -= count;
    memmove(port->answers, port->answers + count, port->answer_length);
    *returned = count;
    return FT_OK;
}
