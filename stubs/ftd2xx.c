/* Stand-in for FTDI's D2XX driver (FTD2XX.DLL) and the USB board with 8 relays and 8 inputs,
   for building and trying DalroDor where neither is present. Built as libFTD2XX.DLL.so, a
   name that Mono probes for "FTD2XX.DLL".
   The boards come from the environment variable FTD2XX_BOARDS, read at each call: for each
   board "serial,description,inputs" (inputs: the board's input byte in decimal), boards
   separated by ";". Unset or empty: no board connected. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FT_OK 0
#define FT_DEVICE_NOT_FOUND 2
#define FT_INVALID_PARAMETER 6
#define FT_LIST_NUMBER_ONLY 0x80000000u
#define FT_LIST_BY_INDEX 0x40000000u
#define FT_OPEN_BY_SERIAL_NUMBER 1
#define FT_OPEN_BY_DESCRIPTION 2
#define MAX_BOARDS 16

typedef struct { char serial[16]; char description[64]; int inputs; } board;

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
